Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for one vertical chain of four in the position tables and, on the first chain that
    ''' passes every test, stores its cell in vPozicIgrok and sets vFlag3 to 1. When no chain
    ''' qualifies, neither field is written, so the caller must clear vFlag3 beforehand if it relies
    ''' on it. Only n = 2 (the vPozicIgrok tables checked with fAdvantage_loss) and n = 1 (the
    ''' vPozicProtivnik tables checked with fAdvantage_prize_4Z) do anything. Any other n returns at
    ''' once.
    ''' </summary>
    Private Sub fCombo156(ByVal n As Integer)

        'Домино-4цепочки-вертикаль-1-2-3
        Dim end1, end2, end3, end4, end5, end6, end7 As Integer
        ' cell is shared by every nesting level and is overwritten by each inner loop. Each level
        ' must therefore use it to pick its free end right after the match, before starting the
        ' next loop down.
        Dim found1, found2, found3, found4, found5, found6, cell As Integer
        ' All row*Col* values are declared once for the whole method and keep their values across
        ' iterations. Each level reads only rows that were set earlier on the same path, so
        ' leftovers from a path that was dropped are never compared.
        Dim row1Col0, row1Col1, row1Col2, row1Col3, row1Col4, row1Col5 As Integer
        ' row2 values belong to the second *24 link, which comes from the same table as row1 and
        ' shares its column 0. Column 1 is the cell tested at level two. Columns 2 and 3 form a
        ' pair that is compared with row1's pair and row6's pair, and that enters the distinctness
        ' lists of row4, row5 and row7. Columns 4 and 5 are held until the closing step, where
        ' row6Col0 must equal one of them.
        Dim row2Col0, row2Col1, row2Col2, row2Col3, row2Col4, row2Col5 As Integer
        ' row3 is the first *15 row of the chain. Its column 0 equals row1Col1 because of the Case
        ' that admits it. Its columns 1 and 2 are the two ends row4 may start from, column 3 joins
        ' every later distinctness list, and columns 6 and 7 are cell tests. In the *15 tables
        ' this method reads only columns 0 to 3, 6 and 7.
        Dim row3Col0, row3Col1, row3Col2, row3Col3, row3Col6, row3Col7 As Integer
        ' row4 plays two roles. Its columns 1 and 2 are the ends row5 may start from. Its column 3
        ' and its column 6 and 7 pair are used again at level seven, where row7 must repeat
        ' row4Col3 but must not repeat row4's column 6 and 7 pair in either order.
        Dim row4Col0, row4Col1, row4Col2, row4Col3, row4Col6, row4Col7 As Integer
        ' row5Col0 is the key for the *27 scan. row5Col1 and row5Col2 are not used to find the
        ' next row. They wait until row8 has been found, and then row8 must share one of them so
        ' that the end5 and end6 step can succeed.
        Dim row5Col0, row5Col1, row5Col2, row5Col3, row5Col6, row5Col7 As Integer
        ' row6 is the only row taken from a *27 table, read through columns 0 to 4. Its column 0
        ' equals row5Col0 through the Case that admits it, and the closing step also requires it
        ' to equal row2Col4 or row2Col5. Columns 1 and 2 are ends for row7. Columns 3 and 4 form a
        ' pair, and both of its values are kept out of row7Col3 and row8Col3.
        Dim row6Col0, row6Col1, row6Col2, row6Col3, row6Col4 As Integer
        ' row7 links back to row4. It must carry the same column 3 as row4 but a different column
        ' 6 and 7 pair. Its columns 1 and 2 are the ends row8 may start from, and the one row8
        ' does not use becomes end4.
        Dim row7Col0, row7Col1, row7Col2, row7Col3, row7Col6, row7Col7 As Integer
        ' row8 is the last *15 row. Besides its own cell tests, its columns 1 and 2 must share a
        ' value with row5's columns 1 and 2. That shared value ties the end of the chain back to
        ' its middle before the closing test on row6Col0.
        Dim row8Col0, row8Col1, row8Col2, row8Col3, row8Col6, row8Col7 As Integer
        ' One loop index per depth. The search nests eight full table scans, so the checks placed
        ' before each loop are what keep the running time down.
        Dim idx1, idx2, idx3, idx4, idx5, idx6, idx7, idx8 As Integer

        ' Player branch. It uses the *24, *15 and *27 vPozicIgrok tables, and every cell test here
        ' goes through fAdvantage_loss.
        If n = 2 Then
            ' A count of zero gives For 0 To -1, so the loop does not run and nothing is flagged.
            ' Rows at or beyond the count are never read.
            For idx1 = 0 To vNumPozicIgrok24 - 1
                'v
                row1Col1 = vPozicIgrok24(idx1, 1)
                ' row1Col4 and row1Col5 are read only for the If below and are not compared with
                ' anything afterwards. By contrast, row2Col4 and row2Col5 are kept and compared
                ' with row6Col0 at the closing step.
                row1Col4 = vPozicIgrok24(idx1, 4)
                row1Col5 = vPozicIgrok24(idx1, 5)
                ' row1Col2 and row1Col3 form the first link's pair. The second link and row6 are
                ' rejected if they repeat this pair in either order. row3Col3, row4Col3, row7Col3
                ' and row8Col3 must each differ from both of these values.
                row1Col2 = vPozicIgrok24(idx1, 2)
                row1Col3 = vPozicIgrok24(idx1, 3)
                ' row1Col0 is the value every second-link candidate must carry in column 0, so
                ' both *24 links of a chain start from the same cell.
                row1Col0 = vPozicIgrok24(idx1, 0)
                ' Both outer cells of the first link are tested before the second scan starts, so
                ' a failing first link skips the whole subtree. VB's And evaluates both calls
                ' every time.
                If Not f2.fAdvantage_loss(row1Col4) And Not f2.fAdvantage_loss(row1Col5) Then
                    ' The second link comes from the same *24 table and must share column 0 with
                    ' the first.
                    For idx2 = 0 To vNumPozicIgrok24 - 1
                        ' cell holds column 0 of each candidate row and is compared with row1Col0
                        ' below. The idx1 row always reaches the Case because it matches its own
                        ' column 0. For example, if rows 2, 6 and 9 share that column 0 and idx1
                        ' is 6, all three enter the Case, and row 6 is then dropped by the pair
                        ' test.
                        cell = vPozicIgrok24(idx2, 0)
                        ' A Select Case with a single Case and no Case Else works as an equality
                        ' filter. Rows whose column 0 differs do no further work, and the loop
                        ' moves on to the next idx2.
                        Select Case cell
                            ' This also matches the idx1 row itself. The pair test below discards
                            ' it, because its column 2 and 3 pair is identical to its own.
                            Case row1Col0
                                'v
                                row2Col1 = vPozicIgrok24(idx2, 1)
                                ' row2Col4 and row2Col5 get no cell test at this level. At the
                                ' closing step, one of them must equal row6Col0, and the other
                                ' becomes end7, which is the one passed to fAdvantage_loss there.
                                row2Col4 = vPozicIgrok24(idx2, 4)
                                row2Col5 = vPozicIgrok24(idx2, 5)
                                row2Col2 = vPozicIgrok24(idx2, 2)
                                row2Col3 = vPozicIgrok24(idx2, 3)
                                ' row2Col0 always equals row1Col0 here, because the Case above
                                ' admitted the row on exactly that value.
                                row2Col0 = vPozicIgrok24(idx2, 0)
                                ' The empty Then branch means "skip". And binds tighter than Or,
                                ' so this reads (a And b) Or (c And d): the column 2 and 3 pairs
                                ' of the two links are compared in either order. For example, (5,
                                ' 8) against (8, 5) counts as the same pair and is rejected.
                                If row2Col2 = row1Col2 And row2Col3 = row1Col3 Or row2Col2 = row1Col3 And row2Col3 = row1Col2 Then
                                Else
                                    ' Column 1 is the only second-link column tested before the
                                    ' *15 scans. A failure here prunes every deeper level for this
                                    ' pair of links, in the same way the row1 test prunes at level
                                    ' one.
                                    If Not f2.fAdvantage_loss(row2Col1) Then
                                        ' The *15 count is separate from the *24 count, and a
                                        ' count of 0 ends every path here. The same table is
                                        ' scanned again from index 0 at levels four, five, seven
                                        ' and eight. A *15 row can therefore turn up at more than
                                        ' one level unless a column 3 or pair test excludes it.
                                        For idx3 = 0 To vNumPozicIgrok15 - 1
                                            ' Reassigning cell here discards the idx2 match. That
                                            ' does no harm, because the second link's columns have
                                            ' already been copied into the row2 variables.
                                            cell = vPozicIgrok15(idx3, 0)
                                            ' Rows whose column 0 differs from row1Col1 are
                                            ' skipped without reading any other column.
                                            Select Case cell
                                                ' The first *15 row must start at column 1 of the
                                                ' first link. That makes row3Col0 equal to row1Col1,
                                                ' and row3Col0 is the cell finally reported.
                                                Case row1Col1
                                                    'h
                                                    row3Col0 = vPozicIgrok15(idx3, 0)
                                                    ' row3Col1 and row3Col2 are the two ends row4 may
                                                    ' start from. The one row4 does not use becomes end1
                                                    ' and is passed to fAdvantage_loss before the idx5
                                                    ' scan.
                                                    row3Col1 = vPozicIgrok15(idx3, 1)
                                                    row3Col2 = vPozicIgrok15(idx3, 2)
                                                    row3Col6 = vPozicIgrok15(idx3, 6)
                                                    ' row3Col6 and row3Col7 are only cell tests in the
                                                    ' If below. Unlike row4's pair, they are not
                                                    ' compared with any later row.
                                                    row3Col7 = vPozicIgrok15(idx3, 7)
                                                    ' row3Col3 enters the distinctness tests of every
                                                    ' later row and of both row6 columns. Changing which
                                                    ' column is read here therefore changes the filters
                                                    ' at all deeper levels.
                                                    row3Col3 = vPozicIgrok15(idx3, 3)
                                                    ' Column 3 of this row must differ from both column
                                                    ' 2 and column 3 of the first link, and its columns
                                                    ' 6 and 7 must both pass fAdvantage_loss.
                                                    If row3Col3 <> row1Col2 And row3Col3 <> row1Col3 And Not f2.fAdvantage_loss(row3Col6) And Not f2.fAdvantage_loss(row3Col7) Then
                                                        ' The idx4 scan restarts at index 0, so row4 may lie
                                                        ' before or after row3 in the table. The row4Col3 <>
                                                        ' row3Col3 test below is what stops row3's own row
                                                        ' from being used again as row4.
                                                        For idx4 = 0 To vNumPozicIgrok15 - 1
                                                            ' cell keeps this value until the end1 tests further
                                                            ' down. Nothing between the Case and those tests
                                                            ' writes to cell, so they can still tell which end
                                                            ' of row3 was matched.
                                                            cell = vPozicIgrok15(idx4, 0)
                                                            Select Case cell
                                                                ' The next row may hang off either end of row3
                                                                ' (column 1 or column 2). Which end matched decides
                                                                ' end1 below.
                                                                Case row3Col1, row3Col2
                                                                    'h
                                                                    row4Col0 = vPozicIgrok15(idx4, 0)
                                                                    ' row4Col1 and row4Col2 are the ends row5 may start
                                                                    ' from. Because row6Col0 must equal row5Col0, the
                                                                    ' *27 row later starts at whichever of these two
                                                                    ' ends row5 used.
                                                                    row4Col1 = vPozicIgrok15(idx4, 1)
                                                                    row4Col2 = vPozicIgrok15(idx4, 2)
                                                                    row4Col6 = vPozicIgrok15(idx4, 6)
                                                                    ' row4Col6 and row4Col7 are tested in the If below.
                                                                    ' They are also kept until level seven, where any
                                                                    ' row7 carrying the same pair in either order is
                                                                    ' rejected.
                                                                    row4Col7 = vPozicIgrok15(idx4, 7)
                                                                    ' The row4Col3 <> row3Col3 test also rejects the
                                                                    ' row3 row itself. For example, if row3's columns 0
                                                                    ' and 1 are both 12, that row matches its own Case
                                                                    ' here, but its column 3 equals row3Col3 and the If
                                                                    ' fails.
                                                                    row4Col3 = vPozicIgrok15(idx4, 3)
                                                                    ' row4Col3 must be distinct from every column 2 and
                                                                    ' column 3 value of the two *24 links and from
                                                                    ' row3Col3. Columns 6 and 7 must pass as well.
                                                                    If row4Col3 <> row1Col2 And row4Col3 <> row1Col3 And row4Col3 <> row2Col2 And row4Col3 <> row2Col3 And row4Col3 <> row3Col3 And Not f2.fAdvantage_loss(row4Col6) And Not f2.fAdvantage_loss(row4Col7) Then
                                                                        'h : v
                                                                        found1 = 0
                                                                        ' found1 is cleared just above on every pass because
                                                                        ' it keeps its value from earlier matches. Without
                                                                        ' the clear, a stale 1 would skip both tests and
                                                                        ' carry an old end1. end1 is row3's end that row4
                                                                        ' did not attach to. For example, row3Col1 = 12,
                                                                        ' row3Col2 = 17 and a match on 17 give end1 = 12.
                                                                        If found1 = 0 Then
                                                                            ' At this point cell equals row4Col0, so this test
                                                                            ' asks whether row4 started from row3's column 1
                                                                            ' end.
                                                                            If cell = row3Col1 Then
                                                                                end1 = row3Col2
                                                                                ' Setting found1 here makes the second test skip. So
                                                                                ' when row3Col1 and row3Col2 both equal cell, end1
                                                                                ' is taken from this first test.
                                                                                found1 = 1
                                                                            End If
                                                                        End If
                                                                        ' Guarded by found1 = 0 so the first test wins. If
                                                                        ' row3Col1 equals row3Col2, both tests would give
                                                                        ' the same end anyway.
                                                                        If found1 = 0 Then
                                                                            ' This test is reached with found1 still 0 only when
                                                                            ' row4 started from row3Col2. For example, row3Col1
                                                                            ' = 3, row3Col2 = 8 and cell = 8 give end1 = 3.
                                                                            If cell = row3Col2 Then
                                                                                end1 = row3Col1
                                                                                found1 = 1
                                                                            End If
                                                                        End If
                                                                        ' cell still equals row3Col1 or row3Col2 from the
                                                                        ' Case above, so one of the two tests always
                                                                        ' matches. found1 is therefore 1 whenever this line
                                                                        ' is reached.
                                                                        If found1 = 1 Then
                                                                            ' The free end is checked before the next scan so a
                                                                            ' failing end prunes the whole subtree.
                                                                            If Not f2.fAdvantage_loss(end1) Then
                                                                                ' idx5 scans the *15 table from index 0 once more. A
                                                                                ' row5 that is the row3 or row4 row is rejected by
                                                                                ' the row5Col3 tests, which compare it with both
                                                                                ' row3Col3 and row4Col3.
                                                                                For idx5 = 0 To vNumPozicIgrok15 - 1
                                                                                    ' The value cell held from the idx4 match is no
                                                                                    ' longer needed, because end1 has already been
                                                                                    ' derived and tested.
                                                                                    cell = vPozicIgrok15(idx5, 0)
                                                                                    Select Case cell
                                                                                        ' row5 attaches to either end of row4, in the same
                                                                                        ' way row4 attached to row3.
                                                                                        Case row4Col1, row4Col2
                                                                                            'h
                                                                                            row5Col0 = vPozicIgrok15(idx5, 0)
                                                                                            ' row5's ends are not used to reach the next level.
                                                                                            ' They are held until after row8 is found, and row8
                                                                                            ' must then share one of them.
                                                                                            row5Col1 = vPozicIgrok15(idx5, 1)
                                                                                            row5Col2 = vPozicIgrok15(idx5, 2)
                                                                                            ' row5Col6 and row5Col7 are only cell tests and are
                                                                                            ' not compared with any other row.
                                                                                            row5Col6 = vPozicIgrok15(idx5, 6)
                                                                                            row5Col7 = vPozicIgrok15(idx5, 7)
                                                                                            ' row5Col0 equals the end of row4 that row5 started
                                                                                            ' from, and the *27 scan below matches on it.
                                                                                            row5Col3 = vPozicIgrok15(idx5, 3)
                                                                                            ' row5Col3 is compared with the column 2 and 3
                                                                                            ' values of the second link and with row3Col3 and
                                                                                            ' row4Col3. The first link's values are not in this
                                                                                            ' list. Columns 6 and 7 must pass.
                                                                                            If row5Col3 <> row2Col2 And row5Col3 <> row2Col3 And row5Col3 <> row3Col3 And row5Col3 <> row4Col3 And Not f2.fAdvantage_loss(row5Col6) And Not f2.fAdvantage_loss(row5Col7) Then
                                                                                                'h : v
                                                                                                found2 = 0
                                                                                                ' Same end selection as found1. found2 is cleared
                                                                                                ' first for the same reason, and end2 becomes row4's
                                                                                                ' end that row5 did not use.
                                                                                                If found2 = 0 Then
                                                                                                    ' cell equals row5Col0 here. For example, row4Col1 =
                                                                                                    ' 20, row4Col2 = 26 and a row5 starting at 20 give
                                                                                                    ' end2 = 26.
                                                                                                    If cell = row4Col1 Then
                                                                                                        end2 = row4Col2
                                                                                                        found2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' This test runs only when the first one failed, so
                                                                                                ' row5 started from row4Col2 and end2 takes
                                                                                                ' row4Col1.
                                                                                                If found2 = 0 Then
                                                                                                    If cell = row4Col2 Then
                                                                                                        end2 = row4Col1
                                                                                                        found2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' As with found1, cell still holds one of row4's
                                                                                                ' ends, so found2 is 1 whenever this line is
                                                                                                ' reached.
                                                                                                If found2 = 1 Then
                                                                                                    ' end2 must pass before the *27 table is scanned.
                                                                                                    If Not f2.fAdvantage_loss(end2) Then
                                                                                                        ' The *27 table is read through columns 0 to 4.
                                                                                                        ' Column 0 must equal row5Col0, which ties this row
                                                                                                        ' to the row5 piece.
                                                                                                        For idx6 = 0 To vNumPozicIgrok27 - 1
                                                                                                            ' The *27 table has its own count. If
                                                                                                            ' vNumPozicIgrok27 is 0, no chain can get past level
                                                                                                            ' six.
                                                                                                            cell = vPozicIgrok27(idx6, 0)
                                                                                                            ' *27 rows with a different column 0 are skipped.
                                                                                                            ' Because row5Col0 is the end row4 shares with row5,
                                                                                                            ' the *27 row starts at that same shared cell.
                                                                                                            Select Case cell
                                                                                                                Case row5Col0
                                                                                                                    'h
                                                                                                                    row6Col0 = vPozicIgrok27(idx6, 0)
                                                                                                                    ' row6Col0, read just above, is kept because the
                                                                                                                    ' closing step compares it with row2Col4 and
                                                                                                                    ' row2Col5 long after the idx7 and idx8 scans have
                                                                                                                    ' reused cell. row6Col1 and row6Col2 are the ends
                                                                                                                    ' row7 may start from, and the unused one becomes
                                                                                                                    ' end3.
                                                                                                                    row6Col1 = vPozicIgrok27(idx6, 1)
                                                                                                                    row6Col2 = vPozicIgrok27(idx6, 2)
                                                                                                                    ' row6Col3 and row6Col4 form row6's pair. Below,
                                                                                                                    ' they are compared as a pair with both *24 links
                                                                                                                    ' and one by one with row3Col3, row4Col3 and
                                                                                                                    ' row5Col3. Later, both values are kept out of
                                                                                                                    ' row7Col3 and row8Col3.
                                                                                                                    row6Col3 = vPozicIgrok27(idx6, 3)
                                                                                                                    row6Col4 = vPozicIgrok27(idx6, 4)
                                                                                                                    ' The empty Then branch rejects the row. Its column
                                                                                                                    ' 3 and 4 pair must not equal the column 2 and 3
                                                                                                                    ' pair of either *24 link, in either order.
                                                                                                                    If row6Col3 = row1Col2 And row6Col4 = row1Col3 Or row6Col3 = row1Col3 And row6Col4 = row1Col2 Or row6Col3 = row2Col2 And row6Col4 = row2Col3 Or row6Col3 = row2Col3 And row6Col4 = row2Col2 Or row6Col3 = row2Col2 And row6Col4 = row2Col3 Or row6Col3 = row2Col3 And row6Col4 = row2Col2 Then
                                                                                                                    Else
                                                                                                                        ' Both column 3 and column 4 of row6 must differ
                                                                                                                        ' from column 3 of row3, row4 and row5. Each of the
                                                                                                                        ' six comparisons is needed to cover both values.
                                                                                                                        If row6Col3 <> row3Col3 And row6Col4 <> row3Col3 And row6Col3 <> row4Col3 And row6Col4 <> row4Col3 And row6Col3 <> row5Col3 And row6Col4 <> row5Col3 Then
                                                                                                                            ' row7 is taken from the *15 table again and hangs
                                                                                                                            ' off either column 1 or column 2 of row6.
                                                                                                                            For idx7 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                ' idx7 returns to the *15 table from index 0. If the
                                                                                                                                ' candidate is row4's own row, its column 6 and 7
                                                                                                                                ' pair equals row4's exactly, and the pair test
                                                                                                                                ' below rejects it.
                                                                                                                                cell = vPozicIgrok15(idx7, 0)
                                                                                                                                ' cell holds the idx7 candidate's column 0 and stays
                                                                                                                                ' unchanged until the end3 tests read it.
                                                                                                                                Select Case cell
                                                                                                                                    Case row6Col1, row6Col2
                                                                                                                                        'h
                                                                                                                                        row7Col0 = vPozicIgrok15(idx7, 0)
                                                                                                                                        ' row7Col1 and row7Col2 are the ends row8 may start
                                                                                                                                        ' from. The one row8 does not use becomes end4.
                                                                                                                                        row7Col1 = vPozicIgrok15(idx7, 1)
                                                                                                                                        row7Col2 = vPozicIgrok15(idx7, 2)
                                                                                                                                        ' row7Col6 and row7Col7 are compared with row4's
                                                                                                                                        ' pair before their own fAdvantage_loss tests run.
                                                                                                                                        row7Col6 = vPozicIgrok15(idx7, 6)
                                                                                                                                        row7Col7 = vPozicIgrok15(idx7, 7)
                                                                                                                                        ' Earlier levels required row4Col3 to differ from
                                                                                                                                        ' row1Col2, row1Col3, row2Col2, row2Col3, row3Col3,
                                                                                                                                        ' row5Col3, row6Col3 and row6Col4. Once row7Col3 =
                                                                                                                                        ' row4Col3 holds, each <> comparison in the If below
                                                                                                                                        ' is therefore already satisfied, and the row is
                                                                                                                                        ' decided by that equality and the two
                                                                                                                                        ' fAdvantage_loss calls.
                                                                                                                                        row7Col3 = vPozicIgrok15(idx7, 3)
                                                                                                                                        ' The empty Then branch rejects the row. row7 may
                                                                                                                                        ' not carry the same column 6 and 7 pair as row4, in
                                                                                                                                        ' either order.
                                                                                                                                        If row7Col6 = row4Col6 And row7Col7 = row4Col7 Or row7Col6 = row4Col7 And row7Col7 = row4Col6 Then
                                                                                                                                        Else
                                                                                                                                            ' Unlike every other level, row7Col3 must equal
                                                                                                                                            ' row4Col3. It must still differ from all other
                                                                                                                                            ' recorded column 2, 3 and 4 values, including both
                                                                                                                                            ' of row6's. Columns 6 and 7 must pass.
                                                                                                                                            If row7Col3 = row4Col3 And row7Col3 <> row1Col2 And row7Col3 <> row1Col3 And row7Col3 <> row2Col2 And row7Col3 <> row2Col3 And row7Col3 <> row3Col3 And row7Col3 <> row5Col3 And row7Col3 <> row6Col3 And row7Col3 <> row6Col4 And Not f2.fAdvantage_loss(row7Col6) And Not f2.fAdvantage_loss(row7Col7) Then
                                                                                                                                                'h : v
                                                                                                                                                found3 = 0
                                                                                                                                                ' end3 is row6's end that row7 did not attach to.
                                                                                                                                                ' found3 is cleared first because it persists
                                                                                                                                                ' between matches.
                                                                                                                                                If found3 = 0 Then
                                                                                                                                                    ' cell equals row7Col0 here. For example, row6Col1 =
                                                                                                                                                    ' 33, row6Col2 = 39 and a row7 starting at 39 fail
                                                                                                                                                    ' this test and get end3 = 33 from the next one.
                                                                                                                                                    If cell = row6Col1 Then
                                                                                                                                                        end3 = row6Col2
                                                                                                                                                        found3 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                ' This test is reached only when row7 did not start
                                                                                                                                                ' from row6Col1. If both of row6's ends equal cell,
                                                                                                                                                ' the first test has already won.
                                                                                                                                                If found3 = 0 Then
                                                                                                                                                    If cell = row6Col2 Then
                                                                                                                                                        end3 = row6Col1
                                                                                                                                                        found3 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                ' cell still equals row6Col1 or row6Col2 from the
                                                                                                                                                ' Case, so found3 is 1 whenever this line runs.
                                                                                                                                                If found3 = 1 Then
                                                                                                                                                    ' end3 must pass before the last *15 scan.
                                                                                                                                                    If Not f2.fAdvantage_loss(end3) Then
                                                                                                                                                        ' idx8 restarts the *15 scan. The row8Col3 tests
                                                                                                                                                        ' below reject reuse of any earlier *15 row: the
                                                                                                                                                        ' row7 row fails on row7Col3, the row4 row on
                                                                                                                                                        ' row4Col3, the row5 row on row5Col3 and the row3
                                                                                                                                                        ' row on row3Col3.
                                                                                                                                                        For idx8 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                            ' cell now holds the row8 candidate's column 0 and
                                                                                                                                                            ' is read by the end4 tests. The earlier ends end1
                                                                                                                                                            ' to end3 are already stored in their own variables.
                                                                                                                                                            cell = vPozicIgrok15(idx8, 0)
                                                                                                                                                            Select Case cell
                                                                                                                                                                ' row8 hangs off either end of row7.
                                                                                                                                                                Case row7Col1, row7Col2
                                                                                                                                                                    'h
                                                                                                                                                                    row8Col0 = vPozicIgrok15(idx8, 0)
                                                                                                                                                                    ' row8Col1 and row8Col2 are row8's own ends. They do
                                                                                                                                                                    ' not lead to another row, but after end4 passes
                                                                                                                                                                    ' they must share a value with row5Col1 or row5Col2.
                                                                                                                                                                    row8Col1 = vPozicIgrok15(idx8, 1)
                                                                                                                                                                    row8Col2 = vPozicIgrok15(idx8, 2)
                                                                                                                                                                    ' row8Col6 and row8Col7 are only cell tests.
                                                                                                                                                                    row8Col6 = vPozicIgrok15(idx8, 6)
                                                                                                                                                                    row8Col7 = vPozicIgrok15(idx8, 7)
                                                                                                                                                                    row8Col3 = vPozicIgrok15(idx8, 3)
                                                                                                                                                                    ' row8Col3 must differ from the listed column 2, 3
                                                                                                                                                                    ' and 4 values, including row7Col3 and therefore
                                                                                                                                                                    ' also row4Col3. Columns 6 and 7 must pass.
                                                                                                                                                                    If row8Col3 <> row1Col2 And row8Col3 <> row1Col3 And row8Col3 <> row3Col3 And row8Col3 <> row4Col3 And row8Col3 <> row5Col3 And row8Col3 <> row6Col3 And row8Col3 <> row6Col4 And row8Col3 <> row7Col3 And Not f2.fAdvantage_loss(row8Col6) And Not f2.fAdvantage_loss(row8Col7) Then
                                                                                                                                                                        'h : v
                                                                                                                                                                        found4 = 0
                                                                                                                                                                        ' end4 is row7's end that row8 did not use.
                                                                                                                                                                        If found4 = 0 Then
                                                                                                                                                                            ' cell equals row8Col0 here. For example, row7Col1 =
                                                                                                                                                                            ' 50, row7Col2 = 44 and a row8 starting at 50 give
                                                                                                                                                                            ' end4 = 44.
                                                                                                                                                                            If cell = row7Col1 Then
                                                                                                                                                                                end4 = row7Col2
                                                                                                                                                                                found4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' This test runs only when the first one found
                                                                                                                                                                        ' nothing, so a row8 starting at row7Col2 takes
                                                                                                                                                                        ' row7Col1 as end4.
                                                                                                                                                                        If found4 = 0 Then
                                                                                                                                                                            If cell = row7Col2 Then
                                                                                                                                                                                end4 = row7Col1
                                                                                                                                                                                found4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' cell still equals one of row7's ends, so found4 is
                                                                                                                                                                        ' 1 whenever this line runs.
                                                                                                                                                                        If found4 = 1 Then
                                                                                                                                                                            ' After end4 passes, row8 and row5 must share one
                                                                                                                                                                            ' end. The other ends of both become end5 and end6.
                                                                                                                                                                            If Not f2.fAdvantage_loss(end4) Then
                                                                                                                                                                                'v : v
                                                                                                                                                                                found5 = 0
                                                                                                                                                                                ' Four tests run in order, and the first shared end
                                                                                                                                                                                ' wins. For example, row5 ends (4, 9) and row8 ends
                                                                                                                                                                                ' (9, 15) fail the first test and match the second,
                                                                                                                                                                                ' giving end5 = 4 and end6 = 15. If no end is
                                                                                                                                                                                ' shared, found5 stays 0 and this row8 is dropped.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    ' Test order matters when row8 and row5 share both
                                                                                                                                                                                    ' ends. For example, row5 (6, 11) and row8 (6, 11)
                                                                                                                                                                                    ' match here first and give end5 = 11 and end6 = 11,
                                                                                                                                                                                    ' so the same value is tested twice below.
                                                                                                                                                                                    If row8Col1 = row5Col1 Then
                                                                                                                                                                                        end5 = row5Col2
                                                                                                                                                                                        end6 = row8Col2
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' This test is reached only when row8Col1 and
                                                                                                                                                                                ' row5Col1 differ. It pairs row8's first end with
                                                                                                                                                                                ' row5's second end.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col1 = row5Col2 Then
                                                                                                                                                                                        end5 = row5Col1
                                                                                                                                                                                        end6 = row8Col2
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' Here row8's first end matched neither of row5's
                                                                                                                                                                                ' ends, so the shared value can only be row8Col2, in
                                                                                                                                                                                ' this test or the next.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col2 = row5Col1 Then
                                                                                                                                                                                        end5 = row5Col2
                                                                                                                                                                                        end6 = row8Col1
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' This is the last chance for a shared end. For
                                                                                                                                                                                ' example, row5 (6, 11) and row8 (2, 11) fail the
                                                                                                                                                                                ' first three tests and match here, giving end5 = 6
                                                                                                                                                                                ' and end6 = 2.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col2 = row5Col2 Then
                                                                                                                                                                                        end5 = row5Col1
                                                                                                                                                                                        end6 = row8Col1
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' Unlike found1 to found4, found5 can be 0 here,
                                                                                                                                                                                ' because no Case guaranteed a shared end. A row8
                                                                                                                                                                                ' that shares nothing with row5 is passed over, and
                                                                                                                                                                                ' idx8 moves on.
                                                                                                                                                                                If found5 = 1 Then
                                                                                                                                                                                    ' Both leftover ends must pass fAdvantage_loss
                                                                                                                                                                                    ' before the chain is closed.
                                                                                                                                                                                    If Not f2.fAdvantage_loss(end5) And Not f2.fAdvantage_loss(end6) Then
                                                                                                                                                                                        'v : h
                                                                                                                                                                                        found6 = 0
                                                                                                                                                                                        ' The chain closes only when row6Col0 equals column
                                                                                                                                                                                        ' 4 or column 5 of the second *24 link. end7 is that
                                                                                                                                                                                        ' link's other column. For example, row2Col4 = 30,
                                                                                                                                                                                        ' row2Col5 = 41 and row6Col0 = 41 give end7 = 30.
                                                                                                                                                                                        If found6 = 0 Then
                                                                                                                                                                                            ' row2Col4 is tried first. If row2Col4 and row2Col5
                                                                                                                                                                                            ' both equal row6Col0, this test wins and end7
                                                                                                                                                                                            ' equals that same value.
                                                                                                                                                                                            If row2Col4 = row6Col0 Then
                                                                                                                                                                                                end7 = row2Col5
                                                                                                                                                                                                found6 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' This test is reached only when row6Col0 differs
                                                                                                                                                                                        ' from row2Col4. If it also differs from row2Col5,
                                                                                                                                                                                        ' found6 stays 0.
                                                                                                                                                                                        If found6 = 0 Then
                                                                                                                                                                                            If row2Col5 = row6Col0 Then
                                                                                                                                                                                                end7 = row2Col4
                                                                                                                                                                                                found6 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' found6 can be 0, and then this row8 is dropped.
                                                                                                                                                                                        ' Once it is 1, two gates remain: end7 through
                                                                                                                                                                                        ' fAdvantage_loss, then the condition on row3Col0.
                                                                                                                                                                                        ' There fCourseIsResolved_2 is called with n, here
                                                                                                                                                                                        ' 2, and Igrok must be "+" with
                                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger false, or "0". Any
                                                                                                                                                                                        ' other Igrok value rejects every chain. Because And
                                                                                                                                                                                        ' and Or do not short-circuit,
                                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger is called even when
                                                                                                                                                                                        ' Igrok is "0".
                                                                                                                                                                                        If found6 = 1 Then
                                                                                                                                                                                            ' end7 is the last free end that must pass. After
                                                                                                                                                                                            ' it, only the check on the cell to be played
                                                                                                                                                                                            ' remains.
                                                                                                                                                                                            If Not f2.fAdvantage_loss(end7) Then
                                                                                                                                                                                                'Проверка цепочки на защиту от Кагатай
                                                                                                                                                                                                If f2.fCourseIsResolved_2(row3Col0, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(row3Col0) Or Igrok = "0") Then
                                                                                                                                                                                                    ' The reported cell is row3Col0, which equals column
                                                                                                                                                                                                    ' 1 of the first link.
                                                                                                                                                                                                    vPozicIgrok = row3Col0
                                                                                                                                                                                                    ' vPozicIgrok is written just before vFlag3, and
                                                                                                                                                                                                    ' this method writes both only on success. A caller
                                                                                                                                                                                                    ' that sees vFlag3 = 1 therefore finds the reported
                                                                                                                                                                                                    ' cell already stored.
                                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                                    ' Exit Sub leaves all eight loops. The first chain
                                                                                                                                                                                                    ' met in ascending index order is the one reported,
                                                                                                                                                                                                    ' and later chains are never examined.
                                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                            End Select
                                                                                                                                                        Next idx8
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                End Select
                                                                                                                            Next idx7
                                                                                                                        End If
                                                                                                                    End If
                                                                                                            End Select
                                                                                                        Next idx6
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                Next idx5
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next idx4
                                                    End If
                                            End Select
                                        Next idx3
                                    End If
                                End If
                        End Select
                    Next idx2
                End If
            Next idx1
        End If

        ' Opponent branch. It uses the same structure and rules as n = 2, but reads the
        ' vPozicProtivnik tables and tests every cell with fAdvantage_prize_4Z instead of
        ' fAdvantage_loss.
        If n = 1 Then
            ' An empty vPozicProtivnik24 table (count 0) skips the branch, and nothing is flagged.
            For idx1 = 0 To vNumPozicProtivnik24 - 1
                'h
                row1Col1 = vPozicProtivnik24(idx1, 1)
                ' Every row variable is shared with the player branch, but n cannot be both 1 and
                ' 2, so only one branch runs per call. Each local starts at 0 on every call, so
                ' nothing from an earlier search is carried in.
                row1Col4 = vPozicProtivnik24(idx1, 4)
                row1Col5 = vPozicProtivnik24(idx1, 5)
                ' row1Col2 and row1Col3 are the first opponent link's pair. Unlike row1Col4 and
                ' row1Col5, they are used at several later levels.
                row1Col2 = vPozicProtivnik24(idx1, 2)
                row1Col3 = vPozicProtivnik24(idx1, 3)
                ' row1Col0 selects the second opponent link in the idx2 scan.
                row1Col0 = vPozicProtivnik24(idx1, 0)
                ' Both outer cells of the first link must fail fAdvantage_prize_4Z before the
                ' second scan. And evaluates both calls.
                If Not f2.fAdvantage_prize_4Z(row1Col4) And Not f2.fAdvantage_prize_4Z(row1Col5) Then
                    ' The second link is matched on column 0 within the same *24 table, as on the
                    ' player side.
                    For idx2 = 0 To vNumPozicProtivnik24 - 1
                        ' The idx2 scan covers the whole vPozicProtivnik24 table again, including
                        ' the idx1 row, which the pair test then rejects.
                        cell = vPozicProtivnik24(idx2, 0)
                        ' Only rows whose column 0 equals row1Col0 are read further. All others
                        ' fall through to the next idx2.
                        Select Case cell
                            Case row1Col0
                                ' row2Col1 is the only second-link column tested before the *15
                                ' scans. row2Col4 and row2Col5 wait for the closing comparison
                                ' with row6Col0.
                                row2Col1 = vPozicProtivnik24(idx2, 1)
                                row2Col4 = vPozicProtivnik24(idx2, 4)
                                row2Col5 = vPozicProtivnik24(idx2, 5)
                                ' row2Col2 and row2Col3 are the second opponent link's pair. The
                                ' test below compares them with row1's pair in both orders, and
                                ' row4Col3, row5Col3 and row7Col3 must later avoid both values.
                                row2Col2 = vPozicProtivnik24(idx2, 2)
                                row2Col3 = vPozicProtivnik24(idx2, 3)
                                ' row2Col0 equals row1Col0 because of the Case that admitted this
                                ' row.
                                row2Col0 = vPozicProtivnik24(idx2, 0)
                                ' The empty Then branch rejects the idx1 row itself and any link
                                ' with the same column 2 and 3 pair, in either order.
                                If row2Col2 = row1Col2 And row2Col3 = row1Col3 Or row2Col2 = row1Col3 And row2Col3 = row1Col2 Then
                                Else
                                    'v
                                    If Not f2.fAdvantage_prize_4Z(row2Col1) Then
                                        ' The first *15 row must start at row1Col1, so row3Col0
                                        ' again equals row1Col1.
                                        For idx3 = 0 To vNumPozicProtivnik15 - 1
                                            ' cell is reused for the idx3 scan. The second
                                            ' opponent link's data are already held in the row2
                                            ' variables.
                                            cell = vPozicProtivnik15(idx3, 0)
                                            ' Rows whose column 0 differs from row1Col1 are
                                            ' skipped without further reads.
                                            Select Case cell
                                                Case row1Col1
                                                    ' row3Col0 is copied from the matched row and so
                                                    ' equals row1Col1. This is the value written to
                                                    ' vPozicIgrok when an opponent chain is found.
                                                    row3Col0 = vPozicProtivnik15(idx3, 0)
                                                    ' row3Col1 and row3Col2 are the ends row4 may start
                                                    ' from. The unused one becomes end1.
                                                    row3Col1 = vPozicProtivnik15(idx3, 1)
                                                    row3Col2 = vPozicProtivnik15(idx3, 2)
                                                    row3Col6 = vPozicProtivnik15(idx3, 6)
                                                    row3Col7 = vPozicProtivnik15(idx3, 7)
                                                    ' At this level row3Col3 is tested against the first
                                                    ' link's pair only. row2Col2 and row2Col3 are in
                                                    ' row4's list instead.
                                                    row3Col3 = vPozicProtivnik15(idx3, 3)
                                                    ' Column 3 must differ from the first link's column
                                                    ' 2 and 3 values, and columns 6 and 7 must fail
                                                    ' fAdvantage_prize_4Z.
                                                    If row3Col3 <> row1Col2 And row3Col3 <> row1Col3 And Not f2.fAdvantage_prize_4Z(row3Col6) And Not f2.fAdvantage_prize_4Z(row3Col7) Then
                                                        ' idx4 scans vPozicProtivnik15 from index 0 again. A
                                                        ' row4 that is row3's own row fails the row4Col3 <>
                                                        ' row3Col3 test.
                                                        For idx4 = 0 To vNumPozicProtivnik15 - 1
                                                            ' cell keeps this candidate's column 0 for the end1
                                                            ' tests below, which read it to learn which of
                                                            ' row3's ends row4 started from.
                                                            cell = vPozicProtivnik15(idx4, 0)
                                                            Select Case cell
                                                                Case row3Col1, row3Col2
                                                                    ' row4Col0 equals cell, which is one of row3's ends.
                                                                    row4Col0 = vPozicProtivnik15(idx4, 0)
                                                                    ' row4Col1 and row4Col2 are the ends row5 may start
                                                                    ' from. The one row5 uses later becomes row6Col0 as
                                                                    ' well.
                                                                    row4Col1 = vPozicProtivnik15(idx4, 1)
                                                                    row4Col2 = vPozicProtivnik15(idx4, 2)
                                                                    ' row4Col6 and row4Col7 are cell tests here. At
                                                                    ' level seven they are also the pair that row7 may
                                                                    ' not repeat.
                                                                    row4Col6 = vPozicProtivnik15(idx4, 6)
                                                                    row4Col7 = vPozicProtivnik15(idx4, 7)
                                                                    ' row4Col3 is the value row7Col3 must later equal.
                                                                    row4Col3 = vPozicProtivnik15(idx4, 3)
                                                                    ' row4Col3 must differ from both links' column 2 and
                                                                    ' 3 values and from row3Col3.
                                                                    If row4Col3 <> row1Col2 And row4Col3 <> row1Col3 And row4Col3 <> row2Col2 And row4Col3 <> row2Col3 And row4Col3 <> row3Col3 And Not f2.fAdvantage_prize_4Z(row4Col6) And Not f2.fAdvantage_prize_4Z(row4Col7) Then
                                                                        'h : v
                                                                        found1 = 0
                                                                        ' found1 is cleared above because it persists. end1
                                                                        ' is row3's end that row4 did not attach to, and the
                                                                        ' first test wins.
                                                                        If found1 = 0 Then
                                                                            ' cell is row4Col0 here. For example, row3Col1 = 14,
                                                                            ' row3Col2 = 21 and a row4 starting at 14 give end1
                                                                            ' = 21.
                                                                            If cell = row3Col1 Then
                                                                                end1 = row3Col2
                                                                                found1 = 1
                                                                            End If
                                                                        End If
                                                                        ' This test is tried only when row4 did not start
                                                                        ' from row3Col1.
                                                                        If found1 = 0 Then
                                                                            If cell = row3Col2 Then
                                                                                end1 = row3Col1
                                                                                found1 = 1
                                                                            End If
                                                                        End If
                                                                        ' As on the player side, the Case guarantees that
                                                                        ' one end matched, so found1 is 1 here every time.
                                                                        If found1 = 1 Then
                                                                            'v
                                                                            If Not f2.fAdvantage_prize_4Z(end1) Then
                                                                                ' row5 may be any *15 row whose column 0 is one of
                                                                                ' row4's ends. The row3 and row4 rows are kept out
                                                                                ' by the row5Col3 tests.
                                                                                For idx5 = 0 To vNumPozicProtivnik15 - 1
                                                                                    cell = vPozicProtivnik15(idx5, 0)
                                                                                    Select Case cell
                                                                                        Case row4Col1, row4Col2
                                                                                            ' row5Col0 is the end of row4 that row5 uses, and it
                                                                                            ' becomes the key for the *27 scan.
                                                                                            row5Col0 = vPozicProtivnik15(idx5, 0)
                                                                                            ' row5Col1 and row5Col2 are set aside until row8 is
                                                                                            ' found, and row8 must then share one of them.
                                                                                            row5Col1 = vPozicProtivnik15(idx5, 1)
                                                                                            row5Col2 = vPozicProtivnik15(idx5, 2)
                                                                                            row5Col6 = vPozicProtivnik15(idx5, 6)
                                                                                            row5Col7 = vPozicProtivnik15(idx5, 7)
                                                                                            ' row5Col3 joins the distinctness lists for row6,
                                                                                            ' row7 and row8.
                                                                                            row5Col3 = vPozicProtivnik15(idx5, 3)
                                                                                            ' row5Col3 is compared with the second link's
                                                                                            ' values, row3Col3 and row4Col3, the same list as on
                                                                                            ' the player side.
                                                                                            If row5Col3 <> row2Col2 And row5Col3 <> row2Col3 And row5Col3 <> row3Col3 And row5Col3 <> row4Col3 And Not f2.fAdvantage_prize_4Z(row5Col6) And Not f2.fAdvantage_prize_4Z(row5Col7) Then
                                                                                                'h : v
                                                                                                found2 = 0
                                                                                                ' end2 is row4's end that row5 did not use. found2
                                                                                                ' is cleared first for the same reason as found1.
                                                                                                If found2 = 0 Then
                                                                                                    ' cell equals row5Col0 here. For example, row4Col1 =
                                                                                                    ' 40, row4Col2 = 35 and a row5 starting at 35 fail
                                                                                                    ' this test and take end2 = 40 from the next one.
                                                                                                    If cell = row4Col1 Then
                                                                                                        end2 = row4Col2
                                                                                                        found2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' This test is reached only when row5 did not start
                                                                                                ' from row4Col1.
                                                                                                If found2 = 0 Then
                                                                                                    If cell = row4Col2 Then
                                                                                                        end2 = row4Col1
                                                                                                        found2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' found2 is 1 whenever this line runs, because cell
                                                                                                ' is one of row4's ends.
                                                                                                If found2 = 1 Then
                                                                                                    'v
                                                                                                    If Not f2.fAdvantage_prize_4Z(end2) Then
                                                                                                        ' The *27 row must start at row5Col0.
                                                                                                        For idx6 = 0 To vNumPozicProtivnik27 - 1
                                                                                                            ' The opponent *27 table has its own count,
                                                                                                            ' vNumPozicProtivnik27. A count of 0 ends every path
                                                                                                            ' at this level.
                                                                                                            cell = vPozicProtivnik27(idx6, 0)
                                                                                                            ' Only *27 rows whose column 0 equals row5Col0 go
                                                                                                            ' on, so the *27 row starts at the cell that row4
                                                                                                            ' and row5 share.
                                                                                                            Select Case cell
                                                                                                                Case row5Col0
                                                                                                                    ' row6Col0 is copied here so the closing step can
                                                                                                                    ' compare it with row2Col4 and row2Col5 after two
                                                                                                                    ' more scans have reused cell.
                                                                                                                    row6Col0 = vPozicProtivnik27(idx6, 0)
                                                                                                                    ' row6Col1 and row6Col2 are the ends row7 may start
                                                                                                                    ' from.
                                                                                                                    row6Col1 = vPozicProtivnik27(idx6, 1)
                                                                                                                    row6Col2 = vPozicProtivnik27(idx6, 2)
                                                                                                                    ' row6Col3 and row6Col4 are tested as a pair against
                                                                                                                    ' both links and one by one against row3Col3,
                                                                                                                    ' row4Col3 and row5Col3.
                                                                                                                    row6Col3 = vPozicProtivnik27(idx6, 3)
                                                                                                                    row6Col4 = vPozicProtivnik27(idx6, 4)
                                                                                                                    ' The empty Then branch rejects a row whose column 3
                                                                                                                    ' and 4 pair equals either link's column 2 and 3
                                                                                                                    ' pair, in either order.
                                                                                                                    If row6Col3 = row1Col2 And row6Col4 = row1Col3 Or row6Col3 = row1Col3 And row6Col4 = row1Col2 Or row6Col3 = row2Col2 And row6Col4 = row2Col3 Or row6Col3 = row2Col3 And row6Col4 = row2Col2 Or row6Col3 = row2Col2 And row6Col4 = row2Col3 Or row6Col3 = row2Col3 And row6Col4 = row2Col2 Then
                                                                                                                    Else
                                                                                                                        ' Both column 3 and column 4 of row6 must differ
                                                                                                                        ' from column 3 of row3, row4 and row5.
                                                                                                                        If row6Col3 <> row3Col3 And row6Col4 <> row3Col3 And row6Col3 <> row4Col3 And row6Col4 <> row4Col3 And row6Col3 <> row5Col3 And row6Col4 <> row5Col3 Then
                                                                                                                            ' idx7 reads vPozicProtivnik15 from index 0 again.
                                                                                                                            ' If the candidate is row4's own row, its column 6
                                                                                                                            ' and 7 pair equals row4's, and the pair test below
                                                                                                                            ' rejects it.
                                                                                                                            For idx7 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                ' cell holds the candidate's column 0 until the end3
                                                                                                                                ' tests read it.
                                                                                                                                cell = vPozicProtivnik15(idx7, 0)
                                                                                                                                Select Case cell
                                                                                                                                    Case row6Col1, row6Col2
                                                                                                                                        ' row7Col0 is one of row6's ends.
                                                                                                                                        row7Col0 = vPozicProtivnik15(idx7, 0)
                                                                                                                                        ' row7Col1 and row7Col2 are the ends row8 may start
                                                                                                                                        ' from.
                                                                                                                                        row7Col1 = vPozicProtivnik15(idx7, 1)
                                                                                                                                        row7Col2 = vPozicProtivnik15(idx7, 2)
                                                                                                                                        ' row7Col6 and row7Col7 are first compared with
                                                                                                                                        ' row4's pair and then passed to
                                                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                                                        row7Col6 = vPozicProtivnik15(idx7, 6)
                                                                                                                                        row7Col7 = vPozicProtivnik15(idx7, 7)
                                                                                                                                        ' Earlier levels required row4Col3 to differ from
                                                                                                                                        ' row1Col2, row1Col3, row2Col2, row2Col3, row3Col3,
                                                                                                                                        ' row5Col3, row6Col3 and row6Col4. A row7Col3 equal
                                                                                                                                        ' to row4Col3 therefore passes each <> test in the
                                                                                                                                        ' If below.
                                                                                                                                        row7Col3 = vPozicProtivnik15(idx7, 3)
                                                                                                                                        ' The empty Then branch rejects a row7 that repeats
                                                                                                                                        ' row4's column 6 and 7 pair, in either order.
                                                                                                                                        If row7Col6 = row4Col6 And row7Col7 = row4Col7 Or row7Col6 = row4Col7 And row7Col7 = row4Col6 Then
                                                                                                                                        Else
                                                                                                                                            ' row7Col3 must equal row4Col3 and differ from every
                                                                                                                                            ' other listed value, mirroring the player side.
                                                                                                                                            If row7Col3 = row4Col3 And row7Col3 <> row1Col2 And row7Col3 <> row1Col3 And row7Col3 <> row2Col2 And row7Col3 <> row2Col3 And row7Col3 <> row3Col3 And row7Col3 <> row5Col3 And row7Col3 <> row6Col3 And row7Col3 <> row6Col4 And Not f2.fAdvantage_prize_4Z(row7Col6) And Not f2.fAdvantage_prize_4Z(row7Col7) Then
                                                                                                                                                'h : h
                                                                                                                                                found3 = 0
                                                                                                                                                ' end3 is row6's end that row7 did not attach to.
                                                                                                                                                If found3 = 0 Then
                                                                                                                                                    ' cell equals row7Col0 here. For example, row6Col1 =
                                                                                                                                                    ' 18, row6Col2 = 27 and a row7 starting at 18 give
                                                                                                                                                    ' end3 = 27.
                                                                                                                                                    If cell = row6Col1 Then
                                                                                                                                                        end3 = row6Col2
                                                                                                                                                        found3 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                ' This test is tried only when row7 started from
                                                                                                                                                ' row6Col2.
                                                                                                                                                If found3 = 0 Then
                                                                                                                                                    If cell = row6Col2 Then
                                                                                                                                                        end3 = row6Col1
                                                                                                                                                        found3 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                ' cell is still one of row6's ends, so found3 is 1
                                                                                                                                                ' each time this line runs.
                                                                                                                                                If found3 = 1 Then
                                                                                                                                                    'v
                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(end3) Then
                                                                                                                                                        ' This is the last *15 scan on the opponent side. A
                                                                                                                                                        ' candidate that is row7's own row fails the
                                                                                                                                                        ' row8Col3 <> row7Col3 test.
                                                                                                                                                        For idx8 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                            ' cell holds row8's column 0 for the end4 tests.
                                                                                                                                                            cell = vPozicProtivnik15(idx8, 0)
                                                                                                                                                            Select Case cell
                                                                                                                                                                Case row7Col1, row7Col2
                                                                                                                                                                    ' row8Col0 is the end of row7 that row8 started
                                                                                                                                                                    ' from.
                                                                                                                                                                    row8Col0 = vPozicProtivnik15(idx8, 0)
                                                                                                                                                                    ' row8Col1 and row8Col2 do not lead to another row.
                                                                                                                                                                    ' They are compared with row5's ends after end4
                                                                                                                                                                    ' passes.
                                                                                                                                                                    row8Col1 = vPozicProtivnik15(idx8, 1)
                                                                                                                                                                    row8Col2 = vPozicProtivnik15(idx8, 2)
                                                                                                                                                                    ' row8Col6 and row8Col7 are only cell tests.
                                                                                                                                                                    row8Col6 = vPozicProtivnik15(idx8, 6)
                                                                                                                                                                    row8Col7 = vPozicProtivnik15(idx8, 7)
                                                                                                                                                                    row8Col3 = vPozicProtivnik15(idx8, 3)
                                                                                                                                                                    ' row8Col3 must differ from the listed values, which
                                                                                                                                                                    ' include row7Col3 and so also row4Col3.
                                                                                                                                                                    If row8Col3 <> row1Col2 And row8Col3 <> row1Col3 And row8Col3 <> row3Col3 And row8Col3 <> row4Col3 And row8Col3 <> row5Col3 And row8Col3 <> row6Col3 And row8Col3 <> row6Col4 And row8Col3 <> row7Col3 And Not f2.fAdvantage_prize_4Z(row8Col6) And Not f2.fAdvantage_prize_4Z(row8Col7) Then
                                                                                                                                                                        'h : v
                                                                                                                                                                        found4 = 0
                                                                                                                                                                        ' end4 is row7's end that row8 did not use.
                                                                                                                                                                        If found4 = 0 Then
                                                                                                                                                                            ' cell equals row8Col0 here. For example, row7Col1 =
                                                                                                                                                                            ' 9, row7Col2 = 16 and a row8 starting at 16 fail
                                                                                                                                                                            ' this test and get end4 = 9 from the next one.
                                                                                                                                                                            If cell = row7Col1 Then
                                                                                                                                                                                end4 = row7Col2
                                                                                                                                                                                found4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' This test runs only after the first one failed.
                                                                                                                                                                        If found4 = 0 Then
                                                                                                                                                                            If cell = row7Col2 Then
                                                                                                                                                                                end4 = row7Col1
                                                                                                                                                                                found4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' found4 is 1 whenever this line is reached, for the
                                                                                                                                                                        ' same reason as found1 to found3.
                                                                                                                                                                        If found4 = 1 Then
                                                                                                                                                                            'v
                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(end4) Then
                                                                                                                                                                                'v : v
                                                                                                                                                                                found5 = 0
                                                                                                                                                                                ' row8 and row5 must share an end. Four tests run in
                                                                                                                                                                                ' order and the first match wins. end5 and end6 are
                                                                                                                                                                                ' the ends that were not shared.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    ' If row8 repeats both of row5's ends in the same
                                                                                                                                                                                    ' order, this first test takes them, and end5 and
                                                                                                                                                                                    ' end6 both become row5Col2.
                                                                                                                                                                                    If row8Col1 = row5Col1 Then
                                                                                                                                                                                        end5 = row5Col2
                                                                                                                                                                                        end6 = row8Col2
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' This test is tried when row8Col1 differs from
                                                                                                                                                                                ' row5Col1. For example, row5 (3, 10) and row8 (10,
                                                                                                                                                                                ' 3) match here and give end5 = 3 and end6 = 3.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col1 = row5Col2 Then
                                                                                                                                                                                        end5 = row5Col1
                                                                                                                                                                                        end6 = row8Col2
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' row8's first end is not shared, so the shared
                                                                                                                                                                                ' value must be row8Col2, in this test or the next.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col2 = row5Col1 Then
                                                                                                                                                                                        end5 = row5Col2
                                                                                                                                                                                        end6 = row8Col1
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' If this test also fails, found5 stays 0 and idx8
                                                                                                                                                                                ' moves to the next row.
                                                                                                                                                                                If found5 = 0 Then
                                                                                                                                                                                    If row8Col2 = row5Col2 Then
                                                                                                                                                                                        end5 = row5Col1
                                                                                                                                                                                        end6 = row8Col1
                                                                                                                                                                                        found5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' found5 can be 0 here. It is the first of the end
                                                                                                                                                                                ' flags that no preceding Case guarantees.
                                                                                                                                                                                If found5 = 1 Then
                                                                                                                                                                                    'v
                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(end5) And Not f2.fAdvantage_prize_4Z(end6) Then
                                                                                                                                                                                        'v v
                                                                                                                                                                                        found6 = 0
                                                                                                                                                                                        ' The chain closes only if row6Col0 equals row2Col4
                                                                                                                                                                                        ' or row2Col5. end7 is the other of the two.
                                                                                                                                                                                        If found6 = 0 Then
                                                                                                                                                                                            ' row2Col4 is compared first. For example, row2Col4
                                                                                                                                                                                            ' = 12, row2Col5 = 5 and row6Col0 = 12 give end7 =
                                                                                                                                                                                            ' 5.
                                                                                                                                                                                            If row2Col4 = row6Col0 Then
                                                                                                                                                                                                end7 = row2Col5
                                                                                                                                                                                                found6 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' This test is reached only when row6Col0 differs
                                                                                                                                                                                        ' from row2Col4. If it also differs from row2Col5,
                                                                                                                                                                                        ' found6 stays 0 and this row8 is dropped.
                                                                                                                                                                                        If found6 = 0 Then
                                                                                                                                                                                            If row2Col5 = row6Col0 Then
                                                                                                                                                                                                end7 = row2Col4
                                                                                                                                                                                                found6 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' Past end7, the opponent branch adds one more
                                                                                                                                                                                        ' requirement: fCourseIsResolved_2 must hold for
                                                                                                                                                                                        ' row3Col0 both with n (here 1) and with 2. The
                                                                                                                                                                                        ' Igrok test follows the same precedence as on the
                                                                                                                                                                                        ' player side.
                                                                                                                                                                                        If found6 = 1 Then
                                                                                                                                                                                            'v
                                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(end7) Then
                                                                                                                                                                                                'Проверка цепочки на защиту от Кагатай
                                                                                                                                                                                                If f2.fCourseIsResolved_2(row3Col0, n) And f2.fCourseIsResolved_2(row3Col0, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(row3Col0) Or Igrok = "0") Then
                                                                                                                                                                                                    ' As in the player branch, the cell written here is
                                                                                                                                                                                                    ' row3Col0, which is column 1 of the first opponent
                                                                                                                                                                                                    ' link.
                                                                                                                                                                                                    vPozicIgrok = row3Col0
                                                                                                                                                                                                    ' vFlag3 is 1 in both branches, so the flag alone
                                                                                                                                                                                                    ' does not show which table set produced the cell.
                                                                                                                                                                                                    ' The caller knows that from the n it passed.
                                                                                                                                                                                                    ' vPozicIgrok is written just before it.
                                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                                    ' Only the first qualifying opponent chain in scan
                                                                                                                                                                                                    ' order is reported.
                                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                            End Select
                                                                                                                                                        Next idx8
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                End Select
                                                                                                                            Next idx7
                                                                                                                        End If
                                                                                                                    End If
                                                                                                            End Select
                                                                                                        Next idx6
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                Next idx5
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next idx4
                                                    End If
                                            End Select
                                        Next idx3
                                    End If
                                End If
                        End Select
                    Next idx2
                End If
            Next idx1
        End If

    End Sub

End Class

Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the move tables for one chain of linked rows and stops at the first chain that
    ''' passes every check. The chain runs start, 2, 3, 5, 7, IN1a, IN1b, K, U, T. On success it
    ''' stores the chain's start square in vPozicIgrok and sets vFlag3 to 1. n = 2 walks the
    ''' vPozicIgrok tables with the fAdvantage_loss checks. n = 1 walks the vPozicProtivnik tables
    ''' with the fAdvantage_prize_4Z checks. Any other n does nothing. When no chain is found,
    ''' neither vPozicIgrok nor vFlag3 is written, so both keep whatever they held before the call.
    ''' </summary>
    Private Sub fCombo152(ByVal n As Integer)

        ' Reset to 0 for each level-3 row that passes its H and Ah checks, then raised to 1 by
        ' whichever pairing If finds that row's key in the level-2 Av pair. Only a 1 lets the
        ' search reach the vPozic4 check and the table-27 scan. The flag therefore ties the value
        ' in vPozic4 to the level-3 row now being examined.
        Dim vFlag1 As Integer
        ' Does for level 5 what vFlag1 does for level 3. It is cleared for each table-27 row whose
        ' H pair passes, raised when that row's key is found in the level-3 Av pair, and required
        ' before the table-24 scan. When it is raised, vPozic6 holds the level-3 square that this
        ' level-5 row did not start from.
        Dim vFlag2 As Integer
        ' vFlag3a is local to this sub. vFlag3, which is set on success, is not declared here.
        Dim vFlag3a As Integer
        ' Cleared for each K row that passes its H and Ah checks, and raised when the K key is
        ' found in the IN1b Av pair. A raised flag means vA holds the IN1b square that K did not
        ' use, which the U stage needs at the very end of the chain.
        Dim vFlag4 As Integer
        ' Cleared for each U row that passes its checks, and raised when the U key is found in K's
        ' Av pair. The vB test and the whole T scan for this U row sit under it.
        Dim vFlag5 As Integer
        ' The first flag whose match is not already guaranteed by a Case. It compares values from
        ' two rows found at different depths, the IN1a row and the level-3 row. A T row that
        ' passed every test of its own can therefore still be dropped here.
        Dim vFlag6 As Integer
        ' Raised only when T's Av pair holds vPozic7Av, the square carried down from the table-24
        ' row. A T row whose Av pair lacks that square leaves it at 0 and goes no further.
        Dim vFlag7 As Integer
        ' Raised only when U's Av pair holds vA. This is tested only after a T row has been found,
        ' so a U row whose Av pair lacks vA still has its whole T scan run, and each T candidate
        ' is dropped at this step.
        Dim vFlag8 As Integer
        ' One loop index per nesting level, with vGag152 the outermost and vGag143 the innermost.
        Dim vGag152 As Integer
        ' Walks table 15 for level 2. It restarts at 0 for each start row that passes the first
        ' gate, and its rows are matched only against the start square.
        Dim vGag151 As Integer
        ' Walks table 15 again for level 3, from index 0 for each accepted level-2 row, matching
        ' the two level-2 Av squares.
        Dim vGag150 As Integer
        ' Walks table 27 for level 5, matching the two level-3 Av squares. It is the only scan of
        ' that table in each block.
        Dim vGag149 As Integer
        ' Walks table 24 for level 7, matching the two level-5 Av squares. It is the only scan of
        ' that table in each block.
        Dim vGag148 As Integer
        ' Walks table 15 for IN1a rows, matching the single key vPozicIN1.
        Dim vGag147 As Integer
        ' Walks table 15 a second time over the same key, for IN1b. It runs in full for each IN1a
        ' row that passes.
        Dim vGag146 As Integer
        ' Walks table 15 for K, matching the two IN1b Av squares.
        Dim vGag145 As Integer
        ' Walks table 15 for U, matching the two K Av squares.
        Dim vGag144 As Integer
        ' Walks table 15 for T, matching vPozicU alone. It is the innermost loop, and the success
        ' assignments and Exit Sub sit inside it.
        Dim vGag143 As Integer
        ' Every value read below is written earlier on the same path, so nothing left over from an
        ' earlier iteration reaches a check.
        Dim vPozic0 As Integer
        ' The start square, from column 0 of table 20. It keys level 2, it is the argument of the
        ' final fCourseIsResolved_2 and fCheck_DangerousCagesAtDagger calls, and it is the only
        ' value copied out on success.
        Dim vPozic1 As Integer
        ' Copies the level-2 row's key. The Case has just shown that this key equals vPozic1, so
        ' on every path that reaches a deeper level the two hold the same value.
        Dim vPozic2 As Integer
        ' Holds the level-3 row's key, which the Case has shown to equal vPozic2Av or vPozic2Av1.
        ' The pairing Ifs compare vPozic0 instead, which holds the same key at that point.
        Dim vPozic3 As Integer
        ' The level-2 Av square that level 3 did not start from. It is read only by the
        ' fAdvantage_loss or fAdvantage_prize_4Z check that gates the table-27 scan.
        Dim vPozic4 As Integer
        ' Key of the level-5 row from table 27, equal to one of the level-3 Av squares by the Case
        ' that admitted the row.
        Dim vPozic5 As Integer
        ' The level-3 Av square that level 5 did not use. It is carried past six more levels and
        ' read only at the T stage, where the IN1a Av pair must contain it.
        Dim vPozic6 As Integer
        ' Key of the K row, equal to one of the two IN1b Av squares by the Case that admitted it.
        Dim vPozicK As Integer
        ' The U row's key. The T scan looks for rows with this same key, so U and T always come
        ' from table-15 rows that share a key.
        Dim vPozicU As Integer
        ' Key of the T row. The T Case matches vPozicU alone, so on any path past that Case this
        ' equals vPozicU.
        Dim vPozicT As Integer
        ' vA to vE each hold the member of a pair left over after the square actually used has
        ' been removed. vA, vC, vD and vE are checked only near the end of the chain.
        Dim vA As Integer
        ' The member of K's Av pair that U did not start from. It is tested as soon as it is set,
        ' so a failing vB skips every T row for that U row.
        Dim vB As Integer
        ' The member of the IN1a Av pair left after vPozic6 is removed. It is tested with
        ' fAdvantage_loss_2, or fAdvantage_prize_4Z_2 for n = 1.
        Dim vC As Integer
        ' The member of T's Av pair left after vPozic7Av is removed. It is tested with
        ' fAdvantage_loss, or fAdvantage_prize_4Z for n = 1.
        Dim vD As Integer
        ' The member of U's Av pair left after vA is removed. Its check is the last one made on a
        ' single square before the start square itself is judged.
        Dim vE As Integer

        Dim vPozic1H As Integer
        Dim vPozic1V As Integer
        Dim vPozic1A As Integer
        Dim vPozic1T As Integer

        ' The level-2 Av pair, columns 1 and 2 of table 15. Level 3 is looked up by either square,
        ' and the square it did not use lands in vPozic4.
        Dim vPozic2Av As Integer
        Dim vPozic2Av1 As Integer
        ' The level-2 Ah pair, columns 6 and 7. Both squares must be clear of fAdvantage_loss, or
        ' fAdvantage_prize_4Z for n = 1, before any level-3 row is looked at.
        Dim vPozic2Ah As Integer
        Dim vPozic2Ah1 As Integer
        ' Level-2 H from column 3. It is the first entry in the growing set of H values that the
        ' deeper table-15 rows are compared against.
        Dim vPozic2H As Integer

        ' The level-3 Av pair. Level 5 is looked up in table 27 by either square, and the square
        ' it did not use becomes vPozic6.
        Dim vPozic3Av As Integer
        Dim vPozic3Av1 As Integer
        ' The level-3 Ah pair. Both squares are tested in the same If as the H comparison with
        ' level 2.
        Dim vPozic3Ah As Integer
        Dim vPozic3Ah1 As Integer
        ' Level-3 H. It is the only H that level 5 compares its own H pair against, and every
        ' later level also compares against it.
        Dim vPozic3H As Integer

        ' The level-5 Av pair from table 27. Level 7 is keyed by one of these squares; that one
        ' becomes vPozicIN1 and the other becomes vPozicIN2.
        Dim vPozic5Av As Integer
        Dim vPozic5Av1 As Integer
        ' The level-5 H pair, columns 3 and 4 of table 27. A level-7 row may share one of these
        ' values but not the whole pair, while IN1a, IN1b, K, U and T must each avoid both values.
        Dim vPozic5H As Integer
        Dim vPozic5H1 As Integer

        ' The single Av square of the level-7 row, column 1 of table 24. It gets no check of its
        ' own. It must reappear in T's Av pair, and the other member of that pair becomes vD.
        Dim vPozic7Av As Integer
        ' The level-7 Ah pair, columns 4 and 5 of table 24, tested in the same If as the level-7 H
        ' comparisons.
        Dim vPozic7Ah As Integer
        Dim vPozic7Ah1 As Integer
        ' The level-7 H pair, columns 2 and 3 of table 24. IN1a, IN1b, U and T must avoid both
        ' values, while K's test does not list them.
        Dim vPozic7H As Integer
        Dim vPozic7H1 As Integer

        ' Key of the level-7 row, equal to one of the level-5 Av squares. The IN1a and IN1b rows
        ' of table 15 must both have exactly this key.
        Dim vPozicIN1 As Integer
        ' The level-5 Av square that level 7 did not use. It is only tested with fAdvantage_loss
        ' or fAdvantage_prize_4Z, and a failure skips all IN1 rows for this level-7 row.
        Dim vPozicIN2 As Integer

        ' Key of the IN1a row, equal to vPozicIN1 by the Case that admitted it.
        Dim vPozicIN1a As Integer
        ' The IN1a Av pair is read only at the very end, where it must contain vPozic6. The chain
        ' itself runs on through IN1b's Av pair, not this one.
        Dim vPozicIN1aAv As Integer
        Dim vPozicIN1aAv1 As Integer
        ' The IN1a Ah pair is tested with fAdvantage_loss_2 or fAdvantage_prize_4Z_2. It then
        ' serves as the reference pair that an IN1b row must not repeat, in either order.
        Dim vPozicIN1aAh As Integer
        Dim vPozicIN1aAh1 As Integer
        ' IN1a H. The IN1b row must equal it exactly, while K, U and T must differ from it.
        Dim vPozicIN1aH As Integer

        ' Key of the IN1b row. It is the same single key as IN1a, because both scans match
        ' vPozicIN1.
        Dim vPozicIN1b As Integer
        ' The IN1b Av pair. K is looked up by either square, and the square K did not use becomes
        ' vA.
        Dim vPozicIN1bAv As Integer
        Dim vPozicIN1bAv1 As Integer
        ' The IN1b Ah pair, which must differ from IN1a's as an unordered pair and must pass
        ' fAdvantage_loss_2 or fAdvantage_prize_4Z_2.
        Dim vPozicIN1bAh As Integer
        Dim vPozicIN1bAh1 As Integer
        ' IN1b H, which on every accepted path equals vPozicIN1aH.
        Dim vPozicIN1bH As Integer

        ' Key of the K row, one of the two IN1b Av squares.
        Dim vPozicKAv As Integer
        ' The K Av pair. U is looked up by either square, and the square U did not use becomes vB.
        Dim vPozicKAv1 As Integer
        ' The K Ah pair, tested with fAdvantage_loss or fAdvantage_prize_4Z.
        Dim vPozicKAh As Integer
        Dim vPozicKAh1 As Integer
        ' K H. U and T must differ from it.
        Dim vPozicKH As Integer

        ' Key of the U row, one of the two K Av squares. It is also copied into vPozicU, which
        ' keys the T scan.
        Dim vPozicUAv As Integer
        ' The U Av pair must contain vA. The other member becomes vE. This is checked only after a
        ' T row has passed.
        Dim vPozicUAv1 As Integer
        ' The U Ah pair, tested with fAdvantage_loss or fAdvantage_prize_4Z.
        Dim vPozicUAh As Integer
        Dim vPozicUAh1 As Integer
        ' U H. T must differ from it, which keeps the U row itself from being taken as T.
        Dim vPozicUH As Integer

        ' Key of the T row.
        Dim vPozicTAv As Integer
        ' The T Av pair must contain vPozic7Av, and the other member becomes vD.
        Dim vPozicTAv1 As Integer
        ' The T Ah pair, tested with fAdvantage_loss_2 or fAdvantage_prize_4Z_2 like the two IN1
        ' rows.
        Dim vPozicTAh As Integer
        Dim vPozicTAh1 As Integer
        ' T H. It must differ from every H collected on the path, U's included.
        Dim vPozicTH As Integer

        '------------------------------------------
        If n = 2 Then

            ' Rows are scanned in index order, and the sub exits on the first full success. The
            ' chosen start is therefore the earliest row of table 20 whose chain completes. A
            ' count of 0 skips the whole search. The count must not exceed the array's first
            ' dimension, or the index below throws.
            For vGag152 = 0 To vNumPozicIgrok20 - 1 Step 1

                ' Table 20: column 0 is the start square and column 1 is V. Only these two columns
                ' take part in the checks.
                vPozic1 = vPozicIgrok20(vGag152, 0)
                ' vPozic1V is read for each start row but used only in the gate just below. No
                ' deeper level reads it, so column 1 of table 20 affects only which start rows are
                ' tried.
                vPozic1V = vPozicIgrok20(vGag152, 1)
                vPozic1H = vPozicIgrok20(vGag152, 3)
                vPozic1A = vPozicIgrok20(vGag152, 4)
                vPozic1T = vPozicIgrok20(vGag152, 5)

                ' The start row is gated before any deeper scan. fPosRoundPos must accept the
                ' start square with its V, and V must not be flagged by fAdvantage_loss. Both
                ' calls always run, because And does not short-circuit.
                If f2.fPosRoundPos(vPozic1, vPozic1V) = True And f2.fAdvantage_loss(vPozic1V) = False Then

                    ' Tables are matched by key with no index, so each accepted parent row
                    ' triggers a full scan of the next table. The cost grows with the number of
                    ' matches at each level times the table length.
                    For vGag151 = 0 To vNumPozicIgrok15 - 1 Step 1

                        ' vPozic0 is one variable shared by every scan below the first. Select
                        ' Case reads it once on entry, so when an inner scan overwrites it the
                        ' branch already chosen here is not affected, and this loop reloads it at
                        ' the top of its next pass. Any comparison that needs this level's key,
                        ' such as the pairing Ifs further down, must therefore come before this
                        ' level's inner loop. Placed after it, the comparison would see a key from
                        ' a deeper table.
                        vPozic0 = vPozicIgrok15(vGag151, 0)

                        ' For example, with start 10, a level-2 row keyed 10 with Av (12, 17), and
                        ' level 3 keyed 17, vPozic4 is 12. A level-3 Av pair of (21, 25) with
                        ' level 5 keyed 25 gives vPozic6 = 21. A level-5 pair of (40, 44) with
                        ' level 7 keyed 44 gives IN1 = 44 and IN2 = 40. IN1a and IN1b are then
                        ' keyed 44, K by an IN1b Av square, U by a K Av square, and T like U. Only
                        ' after T are vPozic6, vPozic7Av and vA matched.
                        Select Case vPozic0
                            ' There is no Case Else, so a row whose key is not the start square is
                            ' skipped and the loop moves on. Several rows may share the key, and
                            ' each one is tried as a level-2 row in index order.
                            Case Is = vPozic1

                                ' Table 15 layout as read throughout this sub: column 0 is the
                                ' key, 1 and 2 are the Av pair, 3 is H, and 6 and 7 are the Ah
                                ' pair.
                                vPozic2 = vPozicIgrok15(vGag151, 0)
                                vPozic2Av = vPozicIgrok15(vGag151, 1)
                                vPozic2Av1 = vPozicIgrok15(vGag151, 2)
                                vPozic2Ah = vPozicIgrok15(vGag151, 6)
                                vPozic2Ah1 = vPozicIgrok15(vGag151, 7)
                                vPozic2H = vPozicIgrok15(vGag151, 3)

                                ' Level 2 goes on only when neither of its Ah squares is flagged
                                ' by fAdvantage_loss.
                                If f2.fAdvantage_loss(vPozic2Ah) = False And f2.fAdvantage_loss(vPozic2Ah1) = False Then

                                    ' Level 3 scans the same table as level 2, from index 0 each
                                    ' time, so it can meet the level-2 row again. That row carries
                                    ' vPozic2H, and the H test below rejects it. The same table-15
                                    ' row therefore never fills both levels, even when its key
                                    ' appears in its own Av pair.
                                    For vGag150 = 0 To vNumPozicIgrok15 - 1 Step 1

                                        ' This overwrites vPozic0, which until now held the
                                        ' level-2 key. From here on that key is available only
                                        ' through vPozic2 or vPozic1.
                                        vPozic0 = vPozicIgrok15(vGag150, 0)

                                        Select Case vPozic0
                                            ' Case Is = a, b matches when vPozic0 equals either
                                            ' value, so level 3 may start from either square of
                                            ' the level-2 Av pair. The pairing Ifs then work out
                                            ' which one was used.
                                            Case Is = vPozic2Av, vPozic2Av1

                                                vPozic3 = vPozicIgrok15(vGag150, 0)
                                                vPozic3Av = vPozicIgrok15(vGag150, 1)
                                                vPozic3Av1 = vPozicIgrok15(vGag150, 2)
                                                vPozic3Ah = vPozicIgrok15(vGag150, 6)
                                                vPozic3Ah1 = vPozicIgrok15(vGag150, 7)
                                                vPozic3H = vPozicIgrok15(vGag150, 3)

                                                ' Level 3's H must differ from level 2's H. Both H
                                                ' values are then excluded by every later level
                                                ' except level 5, which checks only level 3's.
                                                If vPozic3H <> vPozic2H And f2.fAdvantage_loss(vPozic3Ah) = False And f2.fAdvantage_loss(vPozic3Ah1) = False Then

                                                    ' The reset is needed because vFlag1 outlives each
                                                    ' pass. A 1 left from an earlier level-3 row would
                                                    ' skip both pairing Ifs, and vPozic4 would keep the
                                                    ' square worked out for that earlier row.
                                                    vFlag1 = 0

                                                    If vFlag1 = 0 Then
                                                        ' These two Ifs give the member of the level-2 Av
                                                        ' pair that this row did not start from. For
                                                        ' example, Av = 12 and Av1 = 17 with this row keyed
                                                        ' 17 give vPozic4 = 12. If Av and Av1 are equal the
                                                        ' first If wins, and both would give the same value.
                                                        ' The Case above already showed vPozic0 equals one
                                                        ' of them, so vFlag1 always ends at 1 here.
                                                        If vPozic0 = vPozic2Av Then
                                                            ' With Av = 12, Av1 = 17 and this row keyed 12,
                                                            ' vPozic4 becomes 17, and the second If is skipped
                                                            ' because vFlag1 is already 1.
                                                            vPozic4 = vPozic2Av1
                                                            vFlag1 = 1
                                                        End If
                                                    End If

                                                    ' Runs only when the first If did not match. When Av
                                                    ' and Av1 are equal, this branch is never reached.
                                                    If vFlag1 = 0 Then
                                                        If vPozic0 = vPozic2Av1 Then
                                                            vPozic4 = vPozic2Av
                                                            vFlag1 = 1
                                                        End If
                                                    End If

                                                    ' Every deeper step sits under this guard, so
                                                    ' vPozic4 is always written for the current level-3
                                                    ' row before fAdvantage_loss reads it.
                                                    If vFlag1 = 1 Then

                                                        ' The level-2 square that level 3 did not start from
                                                        ' must also pass fAdvantage_loss before any deeper
                                                        ' scan.
                                                        If f2.fAdvantage_loss(vPozic4) = False Then

                                                            ' Level 5 comes from table 27. Column 0 is the key,
                                                            ' 1 and 2 are the Av pair, and 3 and 4 are the H
                                                            ' pair. This table has no Ah columns, so the row
                                                            ' itself gets no fAdvantage check. Only its H pair
                                                            ' is tested.
                                                            For vGag149 = 0 To vNumPozicIgrok27 - 1 Step 1

                                                                ' vPozic0 switches to table-27 keys here. The vFlag1
                                                                ' pairing for this level-3 row is already finished,
                                                                ' so vPozic4 is not affected.
                                                                vPozic0 = vPozicIgrok27(vGag149, 0)

                                                                Select Case vPozic0

                                                                    ' Matching is plain Integer equality between a
                                                                    ' table-27 key and two values read from table 15. A
                                                                    ' level-3 row whose Av squares appear as no key in
                                                                    ' table 27 ends here.
                                                                    Case Is = vPozic3Av, vPozic3Av1

                                                                        vPozic5 = vPozicIgrok27(vGag149, 0)
                                                                        vPozic5Av = vPozicIgrok27(vGag149, 1)
                                                                        vPozic5Av1 = vPozicIgrok27(vGag149, 2)
                                                                        ' Columns 3 and 4 of table 27 are both H values. In
                                                                        ' table 15, H is column 3 alone and column 4 is not
                                                                        ' read.
                                                                        vPozic5H = vPozicIgrok27(vGag149, 3)
                                                                        vPozic5H1 = vPozicIgrok27(vGag149, 4)

                                                                        ' Both H values of this row must differ from level
                                                                        ' 3's H; level 2's H is not compared here. From here
                                                                        ' on, both of them join the list of H values that
                                                                        ' the later levels exclude.
                                                                        If vPozic5H <> vPozic3H And vPozic5H1 <> vPozic3H Then
                                                                            'OK

                                                                            vFlag2 = 0

                                                                            ' For example, a level-3 Av pair of (30, 31) with
                                                                            ' this table-27 row keyed 31 gives vPozic6 = 30.
                                                                            If vFlag2 = 0 Then
                                                                                ' vPozic6 is the level-3 Av square that this level-5
                                                                                ' row did not start from. As with vFlag1, it is
                                                                                ' always set, because the Case guarantees a match.
                                                                                ' It gets no fAdvantage check here. It is held until
                                                                                ' the end, where the IN1a row must contain it in its
                                                                                ' Av pair.
                                                                                If vPozic0 = vPozic3Av Then
                                                                                    vPozic6 = vPozic3Av1
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If

                                                                            If vFlag2 = 0 Then
                                                                                If vPozic0 = vPozic3Av1 Then
                                                                                    vPozic6 = vPozic3Av
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If

                                                                            ' Everything from the table-24 scan down depends on
                                                                            ' vPozic6 being set for this level-5 row, since the
                                                                            ' T stage compares the IN1a Av pair with it.
                                                                            If vFlag2 = 1 Then
                                                                                ' The condition is the literal True, so this block
                                                                                ' always runs. The search behaves exactly as if this
                                                                                ' If were not there.
                                                                                If True Then
                                                                                    ' Table 24 has a layout of its own. Column 0 is the
                                                                                    ' key, 1 is a single Av, 2 and 3 are the H pair, and
                                                                                    ' 4 and 5 are the Ah pair. The column numbers of
                                                                                    ' tables 15 and 27 do not apply here.
                                                                                    For vGag148 = 0 To vNumPozicIgrok24 - 1 Step 1
                                                                                        ' A level-7 row that fails any check falls through
                                                                                        ' to Next vGag148. The locals it overwrote are
                                                                                        ' written again by the next matching row before they
                                                                                        ' are read.
                                                                                        vPozic0 = vPozicIgrok24(vGag148, 0)

                                                                                        Select Case vPozic0

                                                                                            ' For example, a level-5 pair of (40, 44) admits
                                                                                            ' table-24 rows keyed 40 or 44. A row keyed 44 sets
                                                                                            ' vPozicIN1 = 44 and, below, vPozicIN2 = 40.
                                                                                            Case Is = vPozic5Av, vPozic5Av1

                                                                                                ' The Case has shown that this row's key equals one
                                                                                                ' of the two level-5 Av squares, and vPozicIN1 holds
                                                                                                ' that key. Both IN1 rows below are looked up by it.
                                                                                                ' vPozic7Av is kept for the T row, whose Av pair
                                                                                                ' must later contain it.
                                                                                                vPozic7Av = vPozicIgrok24(vGag148, 1)
                                                                                                vPozic7Ah = vPozicIgrok24(vGag148, 4)
                                                                                                vPozic7Ah1 = vPozicIgrok24(vGag148, 5)
                                                                                                vPozic7H = vPozicIgrok24(vGag148, 2)
                                                                                                vPozic7H1 = vPozicIgrok24(vGag148, 3)
                                                                                                ' vPozicIN1 holds the same value as vPozic0 at this
                                                                                                ' point. It is kept separately because the IN1a and
                                                                                                ' IN1b scans overwrite vPozic0 with their own keys
                                                                                                ' while still needing this one.
                                                                                                vPozicIN1 = vPozicIgrok24(vGag148, 0)

                                                                                                ' And binds tighter than Or, so the row is skipped
                                                                                                ' when its H pair equals level 5's H pair in either
                                                                                                ' order. For example, a level-5 pair of (3, 8)
                                                                                                ' rejects (3, 8) and (8, 3) but accepts (3, 9). The
                                                                                                ' empty Then is the skip, and all further work
                                                                                                ' happens in Else.
                                                                                                If vPozic7H = vPozic5H And vPozic7H1 = vPozic5H1 Or vPozic7H = vPozic5H1 And vPozic7H1 = vPozic5H Then
                                                                                                Else
                                                                                                    ' Both H values must avoid the H of levels 2 and 3,
                                                                                                    ' and both Ah squares must pass fAdvantage_loss.
                                                                                                    ' Every comparison and both calls run each time,
                                                                                                    ' because And does not short-circuit.
                                                                                                    If vPozic7H <> vPozic2H And vPozic7H1 <> vPozic2H And _
                                                                                                        vPozic7H <> vPozic3H And vPozic7H1 <> vPozic3H And _
                                                                                                        f2.fAdvantage_loss(vPozic7Ah) = False And f2.fAdvantage_loss(vPozic7Ah1) = False Then
                                                                                                        'OK

                                                                                                        vFlag3a = 0

                                                                                                        ' The pairing reads vPozic0, which still holds the
                                                                                                        ' level-7 key because no inner loop has run since
                                                                                                        ' the table-24 key was loaded.
                                                                                                        If vFlag3a = 0 Then
                                                                                                            ' vPozicIN2 is the level-5 Av square that this row's
                                                                                                            ' key did not match, so (vPozicIN1, vPozicIN2) is
                                                                                                            ' the level-5 Av pair. It is always set, as with
                                                                                                            ' vFlag1.
                                                                                                            If vPozic0 = vPozic5Av Then
                                                                                                                vPozicIN2 = vPozic5Av1
                                                                                                                vFlag3a = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If vFlag3a = 0 Then
                                                                                                            If vPozic0 = vPozic5Av1 Then
                                                                                                                vPozicIN2 = vPozic5Av
                                                                                                                vFlag3a = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' The IN2 check sits under this guard, so vPozicIN2
                                                                                                        ' is always written for the current level-7 row
                                                                                                        ' before it is tested.
                                                                                                        If vFlag3a = 1 Then
                                                                                                            ' IN2 must pass fAdvantage_loss before any row keyed
                                                                                                            ' by IN1 is searched.
                                                                                                            If f2.fAdvantage_loss(vPozicIN2) = False Then
                                                                                                                ' A key can have several rows in table 15. This scan
                                                                                                                ' and the next one visit all rows keyed by IN1, not
                                                                                                                ' just the first.
                                                                                                                For vGag147 = 0 To vNumPozicIgrok15 - 1 Step 1
                                                                                                                    ' From here on vPozic0 holds table-15 keys, and the
                                                                                                                    ' level-7 key survives only in vPozicIN1.
                                                                                                                    vPozic0 = vPozicIgrok15(vGag147, 0)
                                                                                                                    Select Case vPozic0

                                                                                                                        ' IN1a is matched against a single key, not a pair,
                                                                                                                        ' so every table-15 row with the level-7 key is a
                                                                                                                        ' candidate, taken in index order.
                                                                                                                        Case Is = vPozicIN1

                                                                                                                            vPozicIN1a = vPozicIgrok15(vGag147, 0)
                                                                                                                            vPozicIN1aAv = vPozicIgrok15(vGag147, 1)
                                                                                                                            vPozicIN1aAv1 = vPozicIgrok15(vGag147, 2)
                                                                                                                            vPozicIN1aAh = vPozicIgrok15(vGag147, 6)
                                                                                                                            vPozicIN1aAh1 = vPozicIgrok15(vGag147, 7)
                                                                                                                            vPozicIN1aH = vPozicIgrok15(vGag147, 3)

                                                                                                                            ' The IN1a row's H must avoid every H collected so
                                                                                                                            ' far, including both H values of levels 5 and 7.
                                                                                                                            ' Its Ah squares use fAdvantage_loss_2, not
                                                                                                                            ' fAdvantage_loss.
                                                                                                                            If vPozicIN1aH <> vPozic2H And vPozicIN1aH <> vPozic3H And vPozicIN1aH <> vPozic5H And vPozicIN1aH <> vPozic5H1 And _
                                                                                                                                vPozicIN1aH <> vPozic7H And vPozicIN1aH <> vPozic7H1 And _
                                                                                                                                f2.fAdvantage_loss_2(vPozicIN1aAh) = False And f2.fAdvantage_loss_2(vPozicIN1aAh1) = False Then
                                                                                                                                'OK

                                                                                                                                For vGag146 = 0 To vNumPozicIgrok15 - 1 Step 1
                                                                                                                                    ' This is a second pass over the rows keyed by IN1.
                                                                                                                                    ' It runs once for each accepted IN1a row, so it
                                                                                                                                    ' meets the IN1a row itself and every other row that
                                                                                                                                    ' shares the key.
                                                                                                                                    vPozic0 = vPozicIgrok15(vGag146, 0)

                                                                                                                                    Select Case vPozic0

                                                                                                                                        ' The IN1b scan uses the same single key as IN1a, so
                                                                                                                                        ' the two rows always share a key. With the H rule
                                                                                                                                        ' below, they share H too, and they are required to
                                                                                                                                        ' differ only in their Ah pair.
                                                                                                                                        Case Is = vPozicIN1

                                                                                                                                            vPozicIN1b = vPozicIgrok15(vGag146, 0)
                                                                                                                                            vPozicIN1bAv = vPozicIgrok15(vGag146, 1)
                                                                                                                                            vPozicIN1bAv1 = vPozicIgrok15(vGag146, 2)
                                                                                                                                            vPozicIN1bAh = vPozicIgrok15(vGag146, 6)
                                                                                                                                            vPozicIN1bAh1 = vPozicIgrok15(vGag146, 7)
                                                                                                                                            vPozicIN1bH = vPozicIgrok15(vGag146, 3)

                                                                                                                                            ' And binds tighter than Or, so this reads (IN1b Ah
                                                                                                                                            ' = IN1a Ah And IN1b Ah1 = IN1a Ah1) Or (the crossed
                                                                                                                                            ' pair). A row whose Ah pair equals IN1a's in either
                                                                                                                                            ' order is skipped by the empty Then. This stops the
                                                                                                                                            ' IN1a row from pairing with itself when vGag146
                                                                                                                                            ' reaches the same index as vGag147. It also drops
                                                                                                                                            ' any other row with the same Ah pair. For example,
                                                                                                                                            ' IN1a with (4, 9) rejects rows with (4, 9) or (9,
                                                                                                                                            ' 4).
                                                                                                                                            If vPozicIN1bAh = vPozicIN1aAh And vPozicIN1bAh1 = vPozicIN1aAh1 Or vPozicIN1bAh = vPozicIN1aAh1 And vPozicIN1bAh1 = vPozicIN1aAh Then
                                                                                                                                            Else
                                                                                                                                                ' IN1b must have exactly IN1a's H. With the two
                                                                                                                                                ' values equal, the exclusions after the first test
                                                                                                                                                ' give the same result IN1a already passed. What
                                                                                                                                                ' actually sets IN1b apart is its different Ah pair,
                                                                                                                                                ' checked above, and its own Ah squares, checked
                                                                                                                                                ' here with fAdvantage_loss_2.
                                                                                                                                                If vPozicIN1bH = vPozicIN1aH And vPozicIN1bH <> vPozic2H And vPozicIN1bH <> vPozic3H And vPozicIN1bH <> vPozic5H And vPozicIN1bH <> vPozic5H1 And _
                                                                                                                                                    vPozicIN1bH <> vPozic7H And vPozicIN1bH <> vPozic7H1 And _
                                                                                                                                                    f2.fAdvantage_loss_2(vPozicIN1bAh) = False And f2.fAdvantage_loss_2(vPozicIN1bAh1) = False Then

                                                                                                                                                    'OK

                                                                                                                                                    For vGag145 = 0 To vNumPozicIgrok15 - 1 Step 1

                                                                                                                                                        ' Each IN1b row that passes starts a fresh K scan of
                                                                                                                                                        ' table 15 from index 0.
                                                                                                                                                        vPozic0 = vPozicIgrok15(vGag145, 0)

                                                                                                                                                        Select Case vPozic0

                                                                                                                                                            ' Level K may start from either square of IN1b's Av
                                                                                                                                                            ' pair.
                                                                                                                                                            Case Is = vPozicIN1bAv, vPozicIN1bAv1

                                                                                                                                                                vPozicK = vPozicIgrok15(vGag145, 0)
                                                                                                                                                                vPozicKAv = vPozicIgrok15(vGag145, 1)
                                                                                                                                                                vPozicKAv1 = vPozicIgrok15(vGag145, 2)
                                                                                                                                                                vPozicKAh = vPozicIgrok15(vGag145, 6)
                                                                                                                                                                vPozicKAh1 = vPozicIgrok15(vGag145, 7)
                                                                                                                                                                vPozicKH = vPozicIgrok15(vGag145, 3)

                                                                                                                                                                ' K's H must avoid the H values of levels 2, 3 and 5
                                                                                                                                                                ' and of both IN1 rows. K's Ah squares use
                                                                                                                                                                ' fAdvantage_loss.
                                                                                                                                                                If vPozicKH <> vPozic2H And vPozicKH <> vPozic3H And vPozicKH <> vPozic5H And vPozicKH <> vPozic5H1 And _
                                                                                                                                                                    vPozicKH <> vPozicIN1aH And vPozicKH <> vPozicIN1bH And _
                                                                                                                                                                    f2.fAdvantage_loss(vPozicKAh) = False And f2.fAdvantage_loss(vPozicKAh1) = False Then
                                                                                                                                                                    'OK

                                                                                                                                                                    vFlag4 = 0

                                                                                                                                                                    If vFlag4 = 0 Then
                                                                                                                                                                        ' vA is the square of IN1b's Av pair that K did not
                                                                                                                                                                        ' start from. It gets no fAdvantage check here.
                                                                                                                                                                        ' Instead, the U row must later hold it in its Av
                                                                                                                                                                        ' pair, and the other member of that pair becomes
                                                                                                                                                                        ' vE.
                                                                                                                                                                        If vPozic0 = vPozicIN1bAv Then
                                                                                                                                                                            ' For example, an IN1b Av pair of (50, 56) with the
                                                                                                                                                                            ' K row keyed 56 gives vA = 50. vA is then carried
                                                                                                                                                                            ' down two levels to the U check.
                                                                                                                                                                            vA = vPozicIN1bAv1
                                                                                                                                                                            vFlag4 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    If vFlag4 = 0 Then
                                                                                                                                                                        If vPozic0 = vPozicIN1bAv1 Then
                                                                                                                                                                            vA = vPozicIN1bAv
                                                                                                                                                                            vFlag4 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    ' vA is written only under vFlag4 = 1, and the U
                                                                                                                                                                    ' scan runs only under this guard, so the vA that U
                                                                                                                                                                    ' is compared with always belongs to the current K
                                                                                                                                                                    ' row.
                                                                                                                                                                    If vFlag4 = 1 Then

                                                                                                                                                                        ' The condition is the literal True, so the U scan
                                                                                                                                                                        ' always runs once vFlag4 is 1.
                                                                                                                                                                        If True Then

                                                                                                                                                                            ' Level U may start from either square of K's Av
                                                                                                                                                                            ' pair.
                                                                                                                                                                            For vGag144 = 0 To vNumPozicIgrok15 - 1 Step 1

                                                                                                                                                                                ' vPozic0 now holds U-row keys. The vFlag4 pairing
                                                                                                                                                                                ' for this K row is already done, so vA is not
                                                                                                                                                                                ' affected by the overwrite.
                                                                                                                                                                                vPozic0 = vPozicIgrok15(vGag144, 0)

                                                                                                                                                                                Select Case vPozic0

                                                                                                                                                                                    ' For example, a K Av pair of (60, 63) admits U rows
                                                                                                                                                                                    ' keyed 60 or 63. A U row keyed 60 gives vB = 63
                                                                                                                                                                                    ' below.
                                                                                                                                                                                    Case Is = vPozicKAv, vPozicKAv1

                                                                                                                                                                                        vPozicU = vPozicIgrok15(vGag144, 0)
                                                                                                                                                                                        vPozicUAv = vPozicIgrok15(vGag144, 1)
                                                                                                                                                                                        vPozicUAv1 = vPozicIgrok15(vGag144, 2)
                                                                                                                                                                                        vPozicUAh = vPozicIgrok15(vGag144, 6)
                                                                                                                                                                                        vPozicUAh1 = vPozicIgrok15(vGag144, 7)
                                                                                                                                                                                        vPozicUH = vPozicIgrok15(vGag144, 3)

                                                                                                                                                                                        ' U's H must avoid every earlier H, K's included.
                                                                                                                                                                                        If vPozicUH <> vPozic2H And vPozicUH <> vPozic3H And vPozicUH <> vPozic5H And vPozicUH <> vPozic5H1 And _
                                                                                                                                                                                            vPozicUH <> vPozic7H And vPozicUH <> vPozic7H1 And _
                                                                                                                                                                                            vPozicUH <> vPozicIN1aH And vPozicUH <> vPozicIN1bH And vPozicUH <> vPozicKH And _
                                                                                                                                                                                            f2.fAdvantage_loss(vPozicUAh) = False And f2.fAdvantage_loss(vPozicUAh1) = False Then

                                                                                                                                                                                            'OK

                                                                                                                                                                                            vFlag5 = 0

                                                                                                                                                                                            If vFlag5 = 0 Then
                                                                                                                                                                                                ' vB is the square of K's Av pair that U did not
                                                                                                                                                                                                ' start from. It must pass fAdvantage_loss before T
                                                                                                                                                                                                ' is searched.
                                                                                                                                                                                                If vPozic0 = vPozicKAv Then
                                                                                                                                                                                                    vB = vPozicKAv1
                                                                                                                                                                                                    vFlag5 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            If vFlag5 = 0 Then
                                                                                                                                                                                                If vPozic0 = vPozicKAv1 Then
                                                                                                                                                                                                    vB = vPozicKAv
                                                                                                                                                                                                    vFlag5 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            ' vB is tested only after U has passed. A failing vB
                                                                                                                                                                                            ' means none of this U row's T candidates are looked
                                                                                                                                                                                            ' at.
                                                                                                                                                                                            If vFlag5 = 1 Then

                                                                                                                                                                                                If f2.fAdvantage_loss(vB) = False Then

                                                                                                                                                                                                    ' T is looked up by U's key, not by either of U's Av
                                                                                                                                                                                                    ' squares.
                                                                                                                                                                                                    For vGag143 = 0 To vNumPozicIgrok15 - 1 Step 1

                                                                                                                                                                                                        ' No pairing below this point reads vPozic0. The
                                                                                                                                                                                                        ' last three pairings compare stored pairs with
                                                                                                                                                                                                        ' stored squares: the IN1a Av pair with vPozic6, T's
                                                                                                                                                                                                        ' Av pair with vPozic7Av, and U's Av pair with vA.
                                                                                                                                                                                                        vPozic0 = vPozicIgrok15(vGag143, 0)

                                                                                                                                                                                                        Select Case vPozic0

                                                                                                                                                                                                            ' Matched against the single key vPozicU. With U
                                                                                                                                                                                                            ' keyed 70, every other table-15 row keyed 70 whose
                                                                                                                                                                                                            ' H differs from U's is a T candidate.
                                                                                                                                                                                                            Case Is = vPozicU

                                                                                                                                                                                                                vPozicT = vPozicIgrok15(vGag143, 0)
                                                                                                                                                                                                                vPozicTAv = vPozicIgrok15(vGag143, 1)
                                                                                                                                                                                                                vPozicTAv1 = vPozicIgrok15(vGag143, 2)
                                                                                                                                                                                                                vPozicTAh = vPozicIgrok15(vGag143, 6)
                                                                                                                                                                                                                vPozicTAh1 = vPozicIgrok15(vGag143, 7)
                                                                                                                                                                                                                vPozicTH = vPozicIgrok15(vGag143, 3)

                                                                                                                                                                                                                ' T is looked up by U's own key, so the U row turns
                                                                                                                                                                                                                ' up again in this scan. Requiring TH to differ from
                                                                                                                                                                                                                ' UH rejects it. T is therefore always another row
                                                                                                                                                                                                                ' with the same key and a different H. T's Ah pair
                                                                                                                                                                                                                ' goes through fAdvantage_loss_2, as the two IN1
                                                                                                                                                                                                                ' rows do, and not through fAdvantage_loss.
                                                                                                                                                                                                                If vPozicTH <> vPozic2H And vPozicTH <> vPozic3H And vPozicTH <> vPozic5H And vPozicTH <> vPozic5H1 And _
                                                                                                                                                                                                                    vPozicTH <> vPozic7H And vPozicTH <> vPozic7H1 And _
                                                                                                                                                                                                                    vPozicTH <> vPozicIN1aH And vPozicTH <> vPozicIN1bH And vPozicTH <> vPozicKH And vPozicTH <> vPozicUH And _
                                                                                                                                                                                                                    f2.fAdvantage_loss_2(vPozicTAh) = False And f2.fAdvantage_loss_2(vPozicTAh1) = False Then

                                                                                                                                                                                                                    'OK

                                                                                                                                                                                                                    vFlag6 = 0

                                                                                                                                                                                                                    ' This pairing can fail, unlike the earlier ones.
                                                                                                                                                                                                                    ' vFlag6 stays 0 when neither square of the IN1a Av
                                                                                                                                                                                                                    ' pair equals vPozic6, and the T row is then
                                                                                                                                                                                                                    ' dropped. When one matches, vC is the other one.
                                                                                                                                                                                                                    ' For example, an IN1a Av pair of (20, 25) with
                                                                                                                                                                                                                    ' vPozic6 = 25 gives vC = 20. This is the step that
                                                                                                                                                                                                                    ' ties the IN1a row back to the level-3 square that
                                                                                                                                                                                                                    ' level 5 did not use.
                                                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                                                        If vPozicIN1aAv = vPozic6 Then
                                                                                                                                                                                                                            vC = vPozicIN1aAv1
                                                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                    ' Runs only when IN1a's first Av square did not
                                                                                                                                                                                                                    ' equal vPozic6. If neither matches, vFlag6 stays 0
                                                                                                                                                                                                                    ' and the vC, vD and vE steps are skipped for this T
                                                                                                                                                                                                                    ' row.
                                                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                                                        If vPozicIN1aAv1 = vPozic6 Then
                                                                                                                                                                                                                            vC = vPozicIN1aAv
                                                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                    If vFlag6 = 1 Then
                                                                                                                                                                                                                        ' vC uses fAdvantage_loss_2, the same check as the
                                                                                                                                                                                                                        ' Ah squares of the IN1 and T rows.
                                                                                                                                                                                                                        If f2.fAdvantage_loss_2(vC) = False Then

                                                                                                                                                                                                                            ' Reset for each vC that passes. A 1 left from an
                                                                                                                                                                                                                            ' earlier T row would skip both pairing Ifs and keep
                                                                                                                                                                                                                            ' that row's vD.
                                                                                                                                                                                                                            vFlag7 = 0

                                                                                                                                                                                                                            ' T's Av pair must contain vPozic7Av, taken from the
                                                                                                                                                                                                                            ' level-7 row of table 24. If it does not, vFlag7
                                                                                                                                                                                                                            ' stays 0 and the candidate is dropped. If it does,
                                                                                                                                                                                                                            ' vD is the other member of the pair.
                                                                                                                                                                                                                            If vFlag7 = 0 Then
                                                                                                                                                                                                                                ' For example, vPozic7Av = 33 and a T Av pair of
                                                                                                                                                                                                                                ' (33, 38) give vD = 38. A pair of (35, 38) leaves
                                                                                                                                                                                                                                ' vFlag7 at 0.
                                                                                                                                                                                                                                If vPozicTAv = vPozic7Av Then
                                                                                                                                                                                                                                    vD = vPozicTAv1
                                                                                                                                                                                                                                    vFlag7 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                            If vFlag7 = 0 Then
                                                                                                                                                                                                                                If vPozicTAv1 = vPozic7Av Then
                                                                                                                                                                                                                                    vD = vPozicTAv
                                                                                                                                                                                                                                    vFlag7 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                            If vFlag7 = 1 Then
                                                                                                                                                                                                                                ' vD uses fAdvantage_loss, not the _2 form.
                                                                                                                                                                                                                                If f2.fAdvantage_loss(vD) = False Then

                                                                                                                                                                                                                                    ' Reset for the same reason as vFlag7. A stale 1
                                                                                                                                                                                                                                    ' would skip both pairing Ifs and let an earlier vE
                                                                                                                                                                                                                                    ' stand for this T row.
                                                                                                                                                                                                                                    vFlag8 = 0

                                                                                                                                                                                                                                    ' U's Av pair must contain vA, the IN1b square that
                                                                                                                                                                                                                                    ' K did not use. If it does not, vFlag8 stays 0 and
                                                                                                                                                                                                                                    ' the candidate is dropped. If it does, vE is the
                                                                                                                                                                                                                                    ' other member and must pass fAdvantage_loss.
                                                                                                                                                                                                                                    If vFlag8 = 0 Then
                                                                                                                                                                                                                                        ' For example, vA = 50 and a U Av pair of (50, 52)
                                                                                                                                                                                                                                        ' give vE = 52. vA comes from the IN1b row and the U
                                                                                                                                                                                                                                        ' pair from a row two levels deeper, so this test
                                                                                                                                                                                                                                        ' can fail even when every row passed its own
                                                                                                                                                                                                                                        ' checks.
                                                                                                                                                                                                                                        If vPozicUAv = vA Then
                                                                                                                                                                                                                                            vE = vPozicUAv1
                                                                                                                                                                                                                                            vFlag8 = 1
                                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                                    If vFlag8 = 0 Then
                                                                                                                                                                                                                                        If vPozicUAv1 = vA Then
                                                                                                                                                                                                                                            vE = vPozicUAv
                                                                                                                                                                                                                                            vFlag8 = 1
                                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                                    ' vE is the last leftover square. Its check is the
                                                                                                                                                                                                                                    ' final single-square test before the start square
                                                                                                                                                                                                                                    ' itself is judged.
                                                                                                                                                                                                                                    If vFlag8 = 1 Then
                                                                                                                                                                                                                                        ' This check and the gate after it sit inside the T
                                                                                                                                                                                                                                        ' loop. They are reached again for every complete
                                                                                                                                                                                                                                        ' chain from the same start square, and the gate's
                                                                                                                                                                                                                                        ' calls receive only vPozic1, n and, through Igrok,
                                                                                                                                                                                                                                        ' the same comparison each time.
                                                                                                                                                                                                                                        If f2.fAdvantage_loss(vE) = False Then

                                                                                                                                                                                                                                            ' The closing gates run only after the whole chain
                                                                                                                                                                                                                                            ' has matched. And binds tighter than Or, so the
                                                                                                                                                                                                                                            ' second line reads (Igrok = "+" And no dangerous
                                                                                                                                                                                                                                            ' cage at vPozic1) Or Igrok = "0". The danger check
                                                                                                                                                                                                                                            ' decides only when Igrok is "+", and any Igrok
                                                                                                                                                                                                                                            ' other than "+" or "0" fails. And and Or do not
                                                                                                                                                                                                                                            ' short-circuit, so fCheck_DangerousCagesAtDagger is
                                                                                                                                                                                                                                            ' still called when Igrok is "0". A failing gate
                                                                                                                                                                                                                                            ' does not end the search; the loops go on to the
                                                                                                                                                                                                                                            ' next candidate chain for the same or a later start
                                                                                                                                                                                                                                            ' square.
                                                                                                                                                                                                                                            If f2.fCourseIsResolved_2(vPozic1, n) = True And _
                                                                                                                                                                                                                                                (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozic1) = False Or Igrok = "0") Then
                                                                                                                                                                                                                                                ' vPozicIgrok and vFlag3 are not declared in this
                                                                                                                                                                                                                                                ' sub; they belong to the class. vFlag3 is separate
                                                                                                                                                                                                                                                ' from the local vFlag3a. Exit Sub leaves every loop
                                                                                                                                                                                                                                                ' at once, so no later row of any table is examined
                                                                                                                                                                                                                                                ' after the first success.
                                                                                                                                                                                                                                                vPozicIgrok = vPozic1
                                                                                                                                                                                                                                                vFlag3 = 1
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

                                                                                                                                                                                                    Next vGag143

                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                        End If

                                                                                                                                                                                End Select

                                                                                                                                                                            Next vGag144
                                                                                                                                                                        End If

                                                                                                                                                                    End If

                                                                                                                                                                End If

                                                                                                                                                        End Select

                                                                                                                                                    Next vGag145
                                                                                                                                                Else
                                                                                                                                                End If
                                                                                                                                            End If

                                                                                                                                    End Select

                                                                                                                                Next vGag146

                                                                                                                            Else
                                                                                                                            End If

                                                                                                                    End Select

                                                                                                                Next vGag147

                                                                                                            Else
                                                                                                            End If

                                                                                                        End If

                                                                                                    Else
                                                                                                    End If

                                                                                                End If

                                                                                        End Select

                                                                                    Next vGag148

                                                                                Else
                                                                                End If

                                                                            End If

                                                                        Else
                                                                        End If

                                                                End Select

                                                            Next vGag149

                                                        Else
                                                        End If
                                                    End If

                                                Else
                                                End If

                                        End Select

                                    Next vGag150

                                Else
                                End If

                        End Select

                    Next vGag151
                Else
                End If

            Next vGag152
        Else
        End If

        ' This block mirrors the n = 2 search over the vPozicProtivnik tables, with the same
        ' column layouts, the same pairing steps and the same H exclusions. Every fAdvantage_loss
        ' becomes fAdvantage_prize_4Z, and every fAdvantage_loss_2 becomes fAdvantage_prize_4Z_2.
        ' The final gate adds a second fCourseIsResolved_2 call. The two blocks stay alike only if
        ' an edit to one is also made to the other.
        If n = 1 Then

            ' The same first-match rule applies. The earliest row of vPozicProtivnik20 whose chain
            ' completes is the one chosen, and a count of 0 skips this block.
            For vGag152 = 0 To vNumPozicProtivnik20 - 1 Step 1

                ' The vPozicProtivnik20 start row is read with the same columns as table 20 in the
                ' n = 2 block. Here too, only columns 0 and 1 enter a check.
                vPozic1 = vPozicProtivnik20(vGag152, 0)
                vPozic1V = vPozicProtivnik20(vGag152, 1)
                vPozic1H = vPozicProtivnik20(vGag152, 3)
                vPozic1A = vPozicProtivnik20(vGag152, 4)
                vPozic1T = vPozicProtivnik20(vGag152, 5)

                ' This is the same start gate as for n = 2, except that V is tested with
                ' fAdvantage_prize_4Z.
                If f2.fPosRoundPos(vPozic1, vPozic1V) = True And f2.fAdvantage_prize_4Z(vPozic1V) = False Then

                    ' Counterpart of the level-2 scan. Because n is passed ByVal and never
                    ' changed, only one of the two blocks runs in a call, and the locals reused
                    ' here hold nothing from the other block.
                    For vGag151 = 0 To vNumPozicProtivnik15 - 1 Step 1

                        ' vPozic0 is shared across the scans here too, so each pairing comparison
                        ' stays ahead of its inner loop.
                        vPozic0 = vPozicProtivnik15(vGag151, 0)

                        Select Case vPozic0
                            Case Is = vPozic1

                                ' vPozic2 equals vPozic1 here as well, because the Case has
                                ' matched the start square.
                                vPozic2 = vPozicProtivnik15(vGag151, 0)
                                vPozic2Av = vPozicProtivnik15(vGag151, 1)
                                vPozic2Av1 = vPozicProtivnik15(vGag151, 2)
                                vPozic2Ah = vPozicProtivnik15(vGag151, 6)
                                vPozic2Ah1 = vPozicProtivnik15(vGag151, 7)
                                vPozic2H = vPozicProtivnik15(vGag151, 3)

                                ' Level 2's Ah squares are tested with fAdvantage_prize_4Z.
                                If f2.fAdvantage_prize_4Z(vPozic2Ah) = False And f2.fAdvantage_prize_4Z(vPozic2Ah1) = False Then

                                    ' As in the n = 2 block, this scan can meet the level-2 row
                                    ' again, and only the H test below keeps it out of level 3.
                                    For vGag150 = 0 To vNumPozicProtivnik15 - 1 Step 1

                                        ' This overwrites the level-2 key in vPozic0, after which
                                        ' it is available only through vPozic2 or vPozic1.
                                        vPozic0 = vPozicProtivnik15(vGag150, 0)

                                        Select Case vPozic0
                                            ' Level 3 may start from either square of the level-2
                                            ' Av pair.
                                            Case Is = vPozic2Av, vPozic2Av1

                                                vPozic3 = vPozicProtivnik15(vGag150, 0)
                                                vPozic3Av = vPozicProtivnik15(vGag150, 1)
                                                vPozic3Av1 = vPozicProtivnik15(vGag150, 2)
                                                vPozic3Ah = vPozicProtivnik15(vGag150, 6)
                                                vPozic3Ah1 = vPozicProtivnik15(vGag150, 7)
                                                vPozic3H = vPozicProtivnik15(vGag150, 3)

                                                ' Level 3 needs an H different from level 2's, and
                                                ' its Ah squares must pass fAdvantage_prize_4Z.
                                                If vPozic3H <> vPozic2H And f2.fAdvantage_prize_4Z(vPozic3Ah) = False And f2.fAdvantage_prize_4Z(vPozic3Ah1) = False Then

                                                    ' Reset for each level-3 row, so a 1 from an earlier
                                                    ' row cannot skip the pairing and leave a stale
                                                    ' vPozic4.
                                                    vFlag1 = 0

                                                    ' As in the n = 2 block, the Case guarantees a
                                                    ' match, so vFlag1 always ends at 1 and vPozic4 is
                                                    ' the unused level-2 square.
                                                    If vFlag1 = 0 Then
                                                        ' For example, a level-2 Av pair of (14, 19) with
                                                        ' this row keyed 14 gives vPozic4 = 19. A row keyed
                                                        ' 19 would give 14.
                                                        If vPozic0 = vPozic2Av Then
                                                            vPozic4 = vPozic2Av1
                                                            vFlag1 = 1
                                                        End If
                                                    End If

                                                    If vFlag1 = 0 Then
                                                        If vPozic0 = vPozic2Av1 Then
                                                            vPozic4 = vPozic2Av
                                                            vFlag1 = 1
                                                        End If
                                                    End If

                                                    ' vPozic4 is always written for the current row
                                                    ' before fAdvantage_prize_4Z reads it, because the
                                                    ' check sits under this guard.
                                                    If vFlag1 = 1 Then

                                                        ' The unused level-2 square must pass
                                                        ' fAdvantage_prize_4Z.
                                                        If f2.fAdvantage_prize_4Z(vPozic4) = False Then

                                                            ' vPozicProtivnik27 has the same layout as table 27
                                                            ' on the other side: the Av pair in columns 1 and 2,
                                                            ' and the H pair in columns 3 and 4.
                                                            For vGag149 = 0 To vNumPozicProtivnik27 - 1 Step 1

                                                                ' vPozic0 switches to vPozicProtivnik27 keys. The
                                                                ' vFlag1 pairing for this level-3 row is already
                                                                ' done.
                                                                vPozic0 = vPozicProtivnik27(vGag149, 0)

                                                                Select Case vPozic0

                                                                    ' Either level-3 Av square may key the level-5 row,
                                                                    ' compared by plain Integer equality.
                                                                    Case Is = vPozic3Av, vPozic3Av1

                                                                        vPozic5 = vPozicProtivnik27(vGag149, 0)
                                                                        vPozic5Av = vPozicProtivnik27(vGag149, 1)
                                                                        vPozic5Av1 = vPozicProtivnik27(vGag149, 2)
                                                                        vPozic5H = vPozicProtivnik27(vGag149, 3)
                                                                        vPozic5H1 = vPozicProtivnik27(vGag149, 4)

                                                                        ' Only the H pair is tested at this level; there is
                                                                        ' no fAdvantage_prize_4Z call for this row.
                                                                        If vPozic5H <> vPozic3H And vPozic5H1 <> vPozic3H Then
                                                                            'OK

                                                                            vFlag2 = 0

                                                                            ' vPozic6 is always set here and is checked only at
                                                                            ' the end, against the IN1a Av pair.
                                                                            If vFlag2 = 0 Then
                                                                                ' For example, a level-3 Av pair of (30, 31) with
                                                                                ' this row keyed 30 gives vPozic6 = 31.
                                                                                If vPozic0 = vPozic3Av Then
                                                                                    vPozic6 = vPozic3Av1
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If

                                                                            If vFlag2 = 0 Then
                                                                                If vPozic0 = vPozic3Av1 Then
                                                                                    vPozic6 = vPozic3Av
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If

                                                                            ' The table-24 scan depends on vPozic6 being set,
                                                                            ' since the T stage later compares the IN1a Av pair
                                                                            ' with it.
                                                                            If vFlag2 = 1 Then
                                                                                ' The condition is the literal True, so the block
                                                                                ' always runs.
                                                                                If True Then
                                                                                    ' vPozicProtivnik24 uses the table-24 layout: column
                                                                                    ' 1 is Av, 2 and 3 are H, and 4 and 5 are Ah.
                                                                                    For vGag148 = 0 To vNumPozicProtivnik24 - 1 Step 1
                                                                                        ' Each vPozicProtivnik24 row that fails a check
                                                                                        ' falls through to Next vGag148, and its locals are
                                                                                        ' written again before they are next read.
                                                                                        vPozic0 = vPozicProtivnik24(vGag148, 0)

                                                                                        Select Case vPozic0

                                                                                            ' For example, a level-5 pair of (40, 44) admits
                                                                                            ' rows keyed 40 or 44. A row keyed 40 gives
                                                                                            ' vPozicIN1 = 40 and vPozicIN2 = 44.
                                                                                            Case Is = vPozic5Av, vPozic5Av1

                                                                                                vPozic7Av = vPozicProtivnik24(vGag148, 1)
                                                                                                vPozic7Ah = vPozicProtivnik24(vGag148, 4)
                                                                                                vPozic7Ah1 = vPozicProtivnik24(vGag148, 5)
                                                                                                vPozic7H = vPozicProtivnik24(vGag148, 2)
                                                                                                vPozic7H1 = vPozicProtivnik24(vGag148, 3)
                                                                                                ' Saved apart from vPozic0 because the IN1a and IN1b
                                                                                                ' scans overwrite vPozic0 while still matching
                                                                                                ' against this key.
                                                                                                vPozicIN1 = vPozicProtivnik24(vGag148, 0)

                                                                                                ' A row whose H pair equals level 5's in either
                                                                                                ' order is skipped, because And binds tighter than
                                                                                                ' Or.
                                                                                                If vPozic7H = vPozic5H And vPozic7H1 = vPozic5H1 Or vPozic7H = vPozic5H1 And vPozic7H1 = vPozic5H Then
                                                                                                Else
                                                                                                    ' Both H values must avoid levels 2 and 3, and both
                                                                                                    ' Ah squares must pass fAdvantage_prize_4Z.
                                                                                                    If vPozic7H <> vPozic2H And vPozic7H1 <> vPozic2H And _
                                                                                                        vPozic7H <> vPozic3H And vPozic7H1 <> vPozic3H And _
                                                                                                        f2.fAdvantage_prize_4Z(vPozic7Ah) = False And f2.fAdvantage_prize_4Z(vPozic7Ah1) = False Then
                                                                                                        'OK

                                                                                                        vFlag3a = 0

                                                                                                        ' vPozicIN2 is the other level-5 Av square, and it
                                                                                                        ' is always set.
                                                                                                        If vFlag3a = 0 Then
                                                                                                            ' vPozic0 still holds the level-7 key here, since no
                                                                                                            ' inner loop has run yet for this row.
                                                                                                            If vPozic0 = vPozic5Av Then
                                                                                                                vPozicIN2 = vPozic5Av1
                                                                                                                vFlag3a = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If vFlag3a = 0 Then
                                                                                                            If vPozic0 = vPozic5Av1 Then
                                                                                                                vPozicIN2 = vPozic5Av
                                                                                                                vFlag3a = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' vPozicIN2 is always written for the current
                                                                                                        ' level-7 row before this guard lets it be tested.
                                                                                                        If vFlag3a = 1 Then
                                                                                                            ' IN2 must pass fAdvantage_prize_4Z before any IN1
                                                                                                            ' row is searched.
                                                                                                            If f2.fAdvantage_prize_4Z(vPozicIN2) = False Then
                                                                                                                ' From here on vPozic0 holds vPozicProtivnik15 keys,
                                                                                                                ' and the level-7 key survives only in vPozicIN1.
                                                                                                                For vGag147 = 0 To vNumPozicProtivnik15 - 1 Step 1
                                                                                                                    vPozic0 = vPozicProtivnik15(vGag147, 0)
                                                                                                                    Select Case vPozic0

                                                                                                                        ' Single-key match, so every row with the level-7
                                                                                                                        ' key is tried as IN1a, in index order.
                                                                                                                        Case Is = vPozicIN1

                                                                                                                            vPozicIN1a = vPozicProtivnik15(vGag147, 0)
                                                                                                                            vPozicIN1aAv = vPozicProtivnik15(vGag147, 1)
                                                                                                                            vPozicIN1aAv1 = vPozicProtivnik15(vGag147, 2)
                                                                                                                            vPozicIN1aAh = vPozicProtivnik15(vGag147, 6)
                                                                                                                            vPozicIN1aAh1 = vPozicProtivnik15(vGag147, 7)
                                                                                                                            vPozicIN1aH = vPozicProtivnik15(vGag147, 3)

                                                                                                                            ' IN1a's Ah squares use fAdvantage_prize_4Z_2, the
                                                                                                                            ' counterpart of fAdvantage_loss_2.
                                                                                                                            If vPozicIN1aH <> vPozic2H And vPozicIN1aH <> vPozic3H And vPozicIN1aH <> vPozic5H And vPozicIN1aH <> vPozic5H1 And _
                                                                                                                                vPozicIN1aH <> vPozic7H And vPozicIN1aH <> vPozic7H1 And _
                                                                                                                                f2.fAdvantage_prize_4Z_2(vPozicIN1aAh) = False And f2.fAdvantage_prize_4Z_2(vPozicIN1aAh1) = False Then
                                                                                                                                'OK

                                                                                                                                For vGag146 = 0 To vNumPozicProtivnik15 - 1 Step 1
                                                                                                                                    ' This second pass meets the IN1a row again and is
                                                                                                                                    ' filtered by the Ah-pair test below.
                                                                                                                                    vPozic0 = vPozicProtivnik15(vGag146, 0)

                                                                                                                                    Select Case vPozic0

                                                                                                                                        ' Same single key as IN1a, so IN1a and IN1b share a
                                                                                                                                        ' key and, through the H rule below, an H as well.
                                                                                                                                        Case Is = vPozicIN1

                                                                                                                                            vPozicIN1b = vPozicProtivnik15(vGag146, 0)
                                                                                                                                            vPozicIN1bAv = vPozicProtivnik15(vGag146, 1)
                                                                                                                                            vPozicIN1bAv1 = vPozicProtivnik15(vGag146, 2)
                                                                                                                                            vPozicIN1bAh = vPozicProtivnik15(vGag146, 6)
                                                                                                                                            vPozicIN1bAh1 = vPozicProtivnik15(vGag146, 7)
                                                                                                                                            vPozicIN1bH = vPozicProtivnik15(vGag146, 3)

                                                                                                                                            ' This skips the IN1a row itself and any row whose
                                                                                                                                            ' Ah pair equals IN1a's in either order.
                                                                                                                                            If vPozicIN1bAh = vPozicIN1aAh And vPozicIN1bAh1 = vPozicIN1aAh1 Or vPozicIN1bAh = vPozicIN1aAh1 And vPozicIN1bAh1 = vPozicIN1aAh Then
                                                                                                                                            Else
                                                                                                                                                ' IN1b must share IN1a's H, and its Ah squares use
                                                                                                                                                ' fAdvantage_prize_4Z_2.
                                                                                                                                                If vPozicIN1bH = vPozicIN1aH And vPozicIN1bH <> vPozic2H And vPozicIN1bH <> vPozic3H And vPozicIN1bH <> vPozic5H And vPozicIN1bH <> vPozic5H1 And _
                                                                                                                                                    vPozicIN1bH <> vPozic7H And vPozicIN1bH <> vPozic7H1 And _
                                                                                                                                                    f2.fAdvantage_prize_4Z_2(vPozicIN1bAh) = False And f2.fAdvantage_prize_4Z_2(vPozicIN1bAh1) = False Then

                                                                                                                                                    'OK

                                                                                                                                                    For vGag145 = 0 To vNumPozicProtivnik15 - 1 Step 1

                                                                                                                                                        ' Each IN1b row that passes starts a fresh K scan
                                                                                                                                                        ' from index 0.
                                                                                                                                                        vPozic0 = vPozicProtivnik15(vGag145, 0)

                                                                                                                                                        Select Case vPozic0

                                                                                                                                                            ' Either IN1b Av square may key K. The one K did not
                                                                                                                                                            ' use becomes vA.
                                                                                                                                                            Case Is = vPozicIN1bAv, vPozicIN1bAv1

                                                                                                                                                                vPozicK = vPozicProtivnik15(vGag145, 0)
                                                                                                                                                                vPozicKAv = vPozicProtivnik15(vGag145, 1)
                                                                                                                                                                vPozicKAv1 = vPozicProtivnik15(vGag145, 2)
                                                                                                                                                                vPozicKAh = vPozicProtivnik15(vGag145, 6)
                                                                                                                                                                vPozicKAh1 = vPozicProtivnik15(vGag145, 7)
                                                                                                                                                                vPozicKH = vPozicProtivnik15(vGag145, 3)

                                                                                                                                                                ' K's Ah squares use fAdvantage_prize_4Z, and its H
                                                                                                                                                                ' must avoid levels 2, 3 and 5 and both IN1 rows.
                                                                                                                                                                If vPozicKH <> vPozic2H And vPozicKH <> vPozic3H And vPozicKH <> vPozic5H And vPozicKH <> vPozic5H1 And _
                                                                                                                                                                    vPozicKH <> vPozicIN1aH And vPozicKH <> vPozicIN1bH And _
                                                                                                                                                                    f2.fAdvantage_prize_4Z(vPozicKAh) = False And f2.fAdvantage_prize_4Z(vPozicKAh1) = False Then
                                                                                                                                                                    'OK

                                                                                                                                                                    vFlag4 = 0

                                                                                                                                                                    ' vA is the IN1b square that K did not use. It is
                                                                                                                                                                    ' kept for the vE step.
                                                                                                                                                                    If vFlag4 = 0 Then
                                                                                                                                                                        ' For example, an IN1b Av pair of (50, 56) with the
                                                                                                                                                                        ' K row keyed 50 gives vA = 56.
                                                                                                                                                                        If vPozic0 = vPozicIN1bAv Then
                                                                                                                                                                            vA = vPozicIN1bAv1
                                                                                                                                                                            vFlag4 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    If vFlag4 = 0 Then
                                                                                                                                                                        If vPozic0 = vPozicIN1bAv1 Then
                                                                                                                                                                            vA = vPozicIN1bAv
                                                                                                                                                                            vFlag4 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    ' The U scan runs only under this guard, so the vA
                                                                                                                                                                    ' compared with U's Av pair always belongs to the
                                                                                                                                                                    ' current K row.
                                                                                                                                                                    If vFlag4 = 1 Then

                                                                                                                                                                        ' The condition is the literal True, so the U scan
                                                                                                                                                                        ' always runs once vFlag4 is 1.
                                                                                                                                                                        If True Then

                                                                                                                                                                            ' vPozic0 will now hold U-row keys. vA was fixed
                                                                                                                                                                            ' before this loop and is not touched by it.
                                                                                                                                                                            For vGag144 = 0 To vNumPozicProtivnik15 - 1 Step 1

                                                                                                                                                                                vPozic0 = vPozicProtivnik15(vGag144, 0)

                                                                                                                                                                                Select Case vPozic0

                                                                                                                                                                                    ' For example, a K Av pair of (60, 63) admits U rows
                                                                                                                                                                                    ' keyed 60 or 63. A U row keyed 63 gives vB = 60.
                                                                                                                                                                                    Case Is = vPozicKAv, vPozicKAv1

                                                                                                                                                                                        vPozicU = vPozicProtivnik15(vGag144, 0)
                                                                                                                                                                                        vPozicUAv = vPozicProtivnik15(vGag144, 1)
                                                                                                                                                                                        vPozicUAv1 = vPozicProtivnik15(vGag144, 2)
                                                                                                                                                                                        vPozicUAh = vPozicProtivnik15(vGag144, 6)
                                                                                                                                                                                        vPozicUAh1 = vPozicProtivnik15(vGag144, 7)
                                                                                                                                                                                        vPozicUH = vPozicProtivnik15(vGag144, 3)

                                                                                                                                                                                        ' U's H must avoid every earlier H, and its Ah
                                                                                                                                                                                        ' squares use fAdvantage_prize_4Z.
                                                                                                                                                                                        If vPozicUH <> vPozic2H And vPozicUH <> vPozic3H And vPozicUH <> vPozic5H And vPozicUH <> vPozic5H1 And _
                                                                                                                                                                                            vPozicUH <> vPozic7H And vPozicUH <> vPozic7H1 And _
                                                                                                                                                                                            vPozicUH <> vPozicIN1aH And vPozicUH <> vPozicIN1bH And vPozicUH <> vPozicKH And _
                                                                                                                                                                                            f2.fAdvantage_prize_4Z(vPozicUAh) = False And f2.fAdvantage_prize_4Z(vPozicUAh1) = False Then

                                                                                                                                                                                            'OK

                                                                                                                                                                                            vFlag5 = 0

                                                                                                                                                                                            If vFlag5 = 0 Then
                                                                                                                                                                                                ' vB is the K square that U did not use. It must
                                                                                                                                                                                                ' pass fAdvantage_prize_4Z.
                                                                                                                                                                                                If vPozic0 = vPozicKAv Then
                                                                                                                                                                                                    vB = vPozicKAv1
                                                                                                                                                                                                    vFlag5 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            If vFlag5 = 0 Then
                                                                                                                                                                                                If vPozic0 = vPozicKAv1 Then
                                                                                                                                                                                                    vB = vPozicKAv
                                                                                                                                                                                                    vFlag5 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            ' vB is always written for the current U row before
                                                                                                                                                                                            ' it is tested below.
                                                                                                                                                                                            If vFlag5 = 1 Then

                                                                                                                                                                                                ' A failing vB skips the whole T scan for this U
                                                                                                                                                                                                ' row.
                                                                                                                                                                                                If f2.fAdvantage_prize_4Z(vB) = False Then

                                                                                                                                                                                                    ' T is keyed by U's key, and the H test below
                                                                                                                                                                                                    ' rejects the U row itself.
                                                                                                                                                                                                    For vGag143 = 0 To vNumPozicProtivnik15 - 1 Step 1

                                                                                                                                                                                                        ' No pairing below this point reads vPozic0. The
                                                                                                                                                                                                        ' remaining three pairings use only stored values.
                                                                                                                                                                                                        vPozic0 = vPozicProtivnik15(vGag143, 0)

                                                                                                                                                                                                        Select Case vPozic0

                                                                                                                                                                                                            ' With U keyed 70, every other row keyed 70 whose H
                                                                                                                                                                                                            ' differs from U's is a T candidate.
                                                                                                                                                                                                            Case Is = vPozicU

                                                                                                                                                                                                                vPozicT = vPozicProtivnik15(vGag143, 0)
                                                                                                                                                                                                                vPozicTAv = vPozicProtivnik15(vGag143, 1)
                                                                                                                                                                                                                vPozicTAv1 = vPozicProtivnik15(vGag143, 2)
                                                                                                                                                                                                                vPozicTAh = vPozicProtivnik15(vGag143, 6)
                                                                                                                                                                                                                vPozicTAh1 = vPozicProtivnik15(vGag143, 7)
                                                                                                                                                                                                                vPozicTH = vPozicProtivnik15(vGag143, 3)

                                                                                                                                                                                                                ' T's H must differ from U's, and its Ah squares use
                                                                                                                                                                                                                ' fAdvantage_prize_4Z_2.
                                                                                                                                                                                                                If vPozicTH <> vPozic2H And vPozicTH <> vPozic3H And vPozicTH <> vPozic5H And vPozicTH <> vPozic5H1 And _
                                                                                                                                                                                                                    vPozicTH <> vPozic7H And vPozicTH <> vPozic7H1 And _
                                                                                                                                                                                                                    vPozicTH <> vPozicIN1aH And vPozicTH <> vPozicIN1bH And vPozicTH <> vPozicKH And vPozicTH <> vPozicUH And _
                                                                                                                                                                                                                    f2.fAdvantage_prize_4Z_2(vPozicTAh) = False And f2.fAdvantage_prize_4Z_2(vPozicTAh1) = False Then

                                                                                                                                                                                                                    'OK

                                                                                                                                                                                                                    vFlag6 = 0

                                                                                                                                                                                                                    ' This can fail when the IN1a Av pair lacks vPozic6.
                                                                                                                                                                                                                    ' vC, when found, uses fAdvantage_prize_4Z_2.
                                                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                                                        ' For example, an IN1a Av pair of (20, 25) with
                                                                                                                                                                                                                        ' vPozic6 = 20 gives vC = 25. A pair of (22, 25)
                                                                                                                                                                                                                        ' leaves vFlag6 at 0 and drops the T row.
                                                                                                                                                                                                                        If vPozicIN1aAv = vPozic6 Then
                                                                                                                                                                                                                            vC = vPozicIN1aAv1
                                                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                                                        If vPozicIN1aAv1 = vPozic6 Then
                                                                                                                                                                                                                            vC = vPozicIN1aAv
                                                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                    If vFlag6 = 1 Then
                                                                                                                                                                                                                        ' vC uses the _2 form, like the Ah squares of the
                                                                                                                                                                                                                        ' IN1 and T rows.
                                                                                                                                                                                                                        If f2.fAdvantage_prize_4Z_2(vC) = False Then

                                                                                                                                                                                                                            ' Reset for each vC that passes, so a stale 1 cannot
                                                                                                                                                                                                                            ' carry an earlier T row's vD into this one.
                                                                                                                                                                                                                            vFlag7 = 0

                                                                                                                                                                                                                            ' T's Av pair must contain vPozic7Av. vD, when
                                                                                                                                                                                                                            ' found, uses fAdvantage_prize_4Z.
                                                                                                                                                                                                                            If vFlag7 = 0 Then
                                                                                                                                                                                                                                ' For example, vPozic7Av = 33 and a T Av pair of
                                                                                                                                                                                                                                ' (38, 33) give vD = 38 through the second If.
                                                                                                                                                                                                                                If vPozicTAv = vPozic7Av Then
                                                                                                                                                                                                                                    vD = vPozicTAv1
                                                                                                                                                                                                                                    vFlag7 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                            If vFlag7 = 0 Then
                                                                                                                                                                                                                                If vPozicTAv1 = vPozic7Av Then
                                                                                                                                                                                                                                    vD = vPozicTAv
                                                                                                                                                                                                                                    vFlag7 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                            ' vD is always written for the current T row before
                                                                                                                                                                                                                            ' fAdvantage_prize_4Z reads it.
                                                                                                                                                                                                                            If vFlag7 = 1 Then
                                                                                                                                                                                                                                If f2.fAdvantage_prize_4Z(vD) = False Then

                                                                                                                                                                                                                                    ' Reset for each vD that passes, so an earlier vE
                                                                                                                                                                                                                                    ' cannot carry over.
                                                                                                                                                                                                                                    vFlag8 = 0

                                                                                                                                                                                                                                    ' U's Av pair must contain vA. vE, when found, uses
                                                                                                                                                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                                                                                                                                                    If vFlag8 = 0 Then
                                                                                                                                                                                                                                        ' For example, vA = 56 and a U Av pair of (52, 56)
                                                                                                                                                                                                                                        ' give vE = 52 through the second If. A pair without
                                                                                                                                                                                                                                        ' 56 leaves vFlag8 at 0.
                                                                                                                                                                                                                                        If vPozicUAv = vA Then
                                                                                                                                                                                                                                            vE = vPozicUAv1
                                                                                                                                                                                                                                            vFlag8 = 1
                                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                                    If vFlag8 = 0 Then
                                                                                                                                                                                                                                        If vPozicUAv1 = vA Then
                                                                                                                                                                                                                                            vE = vPozicUAv
                                                                                                                                                                                                                                            vFlag8 = 1
                                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                                    If vFlag8 = 1 Then
                                                                                                                                                                                                                                        ' As in the n = 2 block, this check and the gate
                                                                                                                                                                                                                                        ' below sit inside the T loop and are reached again
                                                                                                                                                                                                                                        ' for each complete chain from the same start
                                                                                                                                                                                                                                        ' square.
                                                                                                                                                                                                                                        If f2.fAdvantage_prize_4Z(vE) = False Then

                                                                                                                                                                                                                                            ' For n = 1 the start square must pass
                                                                                                                                                                                                                                            ' fCourseIsResolved_2 both with n, which is 1 here,
                                                                                                                                                                                                                                            ' and with 2. A square is chosen only if it
                                                                                                                                                                                                                                            ' satisfies that check for both sides' values, while
                                                                                                                                                                                                                                            ' the n = 2 block asks for the value 2 alone. The
                                                                                                                                                                                                                                            ' Igrok part of the gate is the same in both blocks.
                                                                                                                                                                                                                                            If f2.fCourseIsResolved_2(vPozic1, n) = True And f2.fCourseIsResolved_2(vPozic1, 2) = True And _
                                                                                                                                                                                                                                                (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozic1) = False Or Igrok = "0") Then
                                                                                                                                                                                                                                                ' The result goes to the same vPozicIgrok and vFlag3
                                                                                                                                                                                                                                                ' members as for n = 2, and the sub then exits at
                                                                                                                                                                                                                                                ' once.
                                                                                                                                                                                                                                                vPozicIgrok = vPozic1
                                                                                                                                                                                                                                                vFlag3 = 1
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

                                                                                                                                                                                                    Next vGag143

                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                        End If

                                                                                                                                                                                End Select

                                                                                                                                                                            Next vGag144
                                                                                                                                                                        End If

                                                                                                                                                                    End If

                                                                                                                                                                End If

                                                                                                                                                        End Select

                                                                                                                                                    Next vGag145
                                                                                                                                                Else
                                                                                                                                                End If
                                                                                                                                            End If

                                                                                                                                    End Select

                                                                                                                                Next vGag146

                                                                                                                            Else
                                                                                                                            End If

                                                                                                                    End Select

                                                                                                                Next vGag147

                                                                                                            Else
                                                                                                            End If

                                                                                                        End If

                                                                                                    Else
                                                                                                    End If

                                                                                                End If

                                                                                        End Select

                                                                                    Next vGag148

                                                                                Else
                                                                                End If

                                                                            End If

                                                                        Else
                                                                        End If

                                                                End Select

                                                            Next vGag149

                                                        Else
                                                        End If
                                                    End If

                                                Else
                                                End If

                                        End Select

                                    Next vGag150

                                Else
                                End If

                        End Select

                    Next vGag151
                Else
                End If

            Next vGag152
        Else
        End If

    End Sub

End Class

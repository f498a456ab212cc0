Partial Public Class myPriv1

    ''' <summary>
    ''' Searches one side's tables for a chain of linked rows. On the first chain that holds, it
    ''' stores the target cell in vPozicIgrok and sets vFlag3 to 1. n = 2 searches the Igrok
    ''' tables and needs Igrok = "0". n = 1 searches the Protivnik tables and needs Protivnik =
    ''' "0". Any other n, or a side whose marker is not "0", returns without touching either
    ''' result. When no chain qualifies, both keep the values they held before the call.
    ''' </summary>
    Private Sub fCombo176(ByVal n As Integer)

        ' All locals are declared once per call and start at 0. The vFlagPlus and vOther
        ' values persist across loop iterations, which is why each vResult flag is reset
        ' before its pair test.
        Dim vFlagPlus1, vFlagPlus2, vFlagPlus3, vFlagPlus4, vOther1, vFlagPlus5, vOther2 As Integer
        ' Each vResultN flag records whether one pairing step found its match: 0 means not yet and
        ' 1 means found. Both If tests of a step check the flag first, so once the first test sets
        ' it to 1 the second is skipped. The If vResultN = 1 that follows lets the chain go deeper
        ' only on a match. The six flags are independent, so vResult3 can still be 1 from an
        ' earlier jack row while vResult4 is being tested. Only the reset just before a flag's own
        ' step decides its value.
        Dim vResult1, vResult2, vResult3, vResult4, vResult5, vResult6 As Integer
        ' i1 to i7 each drive one nesting level, from the outside in: the first vPozicIgrok20
        ' scan, the king scan, the queen scan, the link scan, the jack scan, the second
        ' vPozicIgrok20 scan and the vPozicIgrok12 scan. The n = 1 block reuses them for the
        ' matching Protivnik tables. Every level has its own counter, so an inner loop that runs
        ' to its end leaves the outer loop's position unchanged, and the outer loop resumes with
        ' its next row.
        Dim i1, i2, i3, i4, i5, i6, i7 As Integer
        ' vCell is the one comparison value for every Select Case that picks rows. For every table
        ' except the link table it holds column 0 of the row under test. For the link table it
        ' holds column 2. The pairing steps rely on vCell still holding the value that let the row
        ' through its Case, and nothing between a Case and its pairing step writes vCell.
        Dim vCell As Integer
        ' These values come from the row of the first vPozicIgrok20 or vPozicProtivnik20 scan.
        ' vAce and vRankAce are the pair handed to fPosRoundPos, and vAce alone then selects king
        ' rows by their column 0.
        Dim vAce, vRankAce, vNameAce, vStrengthAceLeft, vStrengthAceRight As Integer
        ' These values come from the king row. vNameKing, its column 3, is compared directly by
        ' later filters: the queen row's column 3 must differ from it, and so must the jack row's
        ' columns 2 and 3. vKing2 repeats column 0, which equals vAce by the Case that admitted
        ' the row.
        Dim vKing2, vRankKing, vKingPart1, vKingPart2, vKingPart3, vNameKing As Integer
        ' These values come from the queen row, read from the same table as the king row.
        ' vRankQueen and vQueenPart1 are the pair a link row must touch through its column 2.
        ' vQueenPart2 and vQueenPart3 are only screened by fAdvantage_loss or fAdvantage_prize_4Z
        ' before the chain moves on.
        Dim vKing3, vRankQueen, vQueenPart1, vQueenPart2, vQueenPart3, vNameQueen As Integer
        ' These values come from the link row. vLinkA and vLinkB are the two cells a jack row can
        ' start from. The one the jack row does not use leads to the second vPozicIgrok20 row.
        ' vLinkCell copies column 2, so when it is set it equals vCell.
        Dim vLinkA, vLinkB, vLinkCell As Integer
        ' These values come from the jack row. vNameJack repeats column 0, which equals vLinkA or
        ' vLinkB by the Case that admitted the row. vRankJack is reused deepest in the chain: it
        ' must match a king cell in column 6 or 7 and also one of the two ten cells left after
        ' vRankAce2 is removed.
        Dim vRankJack, vStrengthJackAboveQueen, vStrengthJackBelowQueen, vJackPart1, vJackPart2, vNameJack As Integer
        ' These values come from the second vPozicIgrok20 or vPozicProtivnik20 row. vRankAce2 is
        ' the value written to vPozicIgrok when the whole chain holds. vJack2 repeats column 0,
        ' which equals vFlagPlus3 by the Case that admitted the row.
        Dim vJack2, vRankAce2, vAcePart1, vStrengthAce1, vStrengthAce2 As Integer
        ' These values come from the ten row. vRankTen, vTenPart1 and vTenPart2, read from columns
        ' 1, 3 and 4, are the three cells matched in turn against vRankAce2 and then vRankJack.
        ' vTenSum and vTenStrengthButt are both read from column 5.
        Dim vAce3, vRankTen, vTenPart1, vTenPart2, vTenSum, vTenStrengthButt As Integer

        ' Igrok tables are searched only when n = 2 and Igrok is "0". If any table on the
        ' chain has a row count of 0, its loop body never runs and no move is chosen.
        If n = 2 Then
            ' Igrok is compared as a string, so only the exact text "0" opens this search. For n =
            ' 2 with any other Igrok value the whole block is skipped. Because n is passed ByVal
            ' and never assigned in this method, the If n = 1 test below is then also false, and
            ' the method returns with vPozicIgrok and vFlag3 untouched.
            If Igrok = "0" Then
                ' Rows 0 to vNumPozicIgrok20 - 1 are read. The count must not exceed the
                ' array's first dimension, or indexing throws IndexOutOfRangeException. The
                ' same holds for every count and table pair below.
                For i1 = 0 To vNumPozicIgrok20 - 1
                    ' All five values are read before fPosRoundPos is asked, so every row up to
                    ' vNumPozicIgrok20 - 1 must have at least six columns, because column 5 is
                    ' read. Rows that fail the gate still cost these reads but start no deeper
                    ' search.
                    vAce = vPozicIgrok20(i1, 0) : vRankAce = vPozicIgrok20(i1, 1) : vNameAce = vPozicIgrok20(i1, 3) : vStrengthAceLeft = vPozicIgrok20(i1, 4) : vStrengthAceRight = vPozicIgrok20(i1, 5)
                    ' Only rows whose columns 0 and 1 pass fPosRoundPos start a chain.
                    If f2.fPosRoundPos(vAce, vRankAce) = True Then
                        ' The king scan restarts at row 0 for each first row that passes the gate.
                        ' Because each level is a full nested scan, the worst-case work is the
                        ' product of all seven row counts. For example, counts of 10, 20, 20, 30,
                        ' 15, 10 and 12 give up to 216,000,000 visits of the innermost body if
                        ' every row matched at every level. Only rows that pass a level open the
                        ' next loop, so the real count depends on how many rows match.
                        For i2 = 0 To vNumPozicIgrok15 - 1
                            vCell = vPozicIgrok15(i2, 0)
                            ' The test is plain integer equality. A row whose column 0 differs
                            ' from vAce drops to the empty Case Else at the end of this Select and
                            ' the scan moves on. Table order therefore does not affect which rows
                            ' can match, only which chain is found first.
                            Select Case vCell
                                Case Is = vAce
                                    ' A king row is any vPozicIgrok15 row whose column 0
                                    ' equals column 0 of the current vPozicIgrok20 row.
                                    ' Several rows can match, and each is tried in table
                                    ' order. Columns 1 and 2 (vRankKing, vKingPart1) are the
                                    ' pair the queen row must touch. Columns 6 and 7
                                    ' (vKingPart2, vKingPart3) are the pair later tested
                                    ' against vRankJack.
                                    vKing2 = vPozicIgrok15(i2, 0) : vRankKing = vPozicIgrok15(i2, 1) : vKingPart1 = vPozicIgrok15(i2, 2) : vKingPart2 = vPozicIgrok15(i2, 6) : vKingPart3 = vPozicIgrok15(i2, 7) : vNameKing = vPozicIgrok15(i2, 3)
                                    ' Case Is = True always matches, so this level adds no
                                    ' filter. The table match above does the selecting.
                                    Select Case True
                                        ' The enclosing Select Case True has a single always-true
                                        ' Case, so every king row that matched vAce reaches the
                                        ' queen scan untested. The king row is screened only
                                        ' later, through vNameKing and through its cells in
                                        ' columns 6 and 7.
                                        Case Is = True
                                            ' The queen scan runs over the same table as the king
                                            ' scan but with its own counter i3, starting at row 0
                                            ' each time. The queen row can therefore lie before or
                                            ' after the king row. Rows of vPozicIgrok15 need at
                                            ' least eight columns, because columns 6 and 7 are
                                            ' read.
                                            For i3 = 0 To vNumPozicIgrok15 - 1
                                                ' vCell is shared by all seven loops and overwritten
                                                ' by each inner loop. Every test on vCell must
                                                ' therefore come before the next inner loop starts.
                                                ' Each loop reloads it at the top of its own
                                                ' iteration.
                                                vCell = vPozicIgrok15(i3, 0)
                                                ' vCell now holds the queen candidate's column 0 and
                                                ' is compared with both cells of the king pair in
                                                ' one Case list.
                                                Select Case vCell
                                                    Case Is = vRankKing, vKingPart1
                                                        ' The queen row comes from the same vPozicIgrok15
                                                        ' table. Its column 0 must equal one of the king's
                                                        ' cells in columns 1 and 2. If vRankKing equals
                                                        ' vKingPart1, the row is still visited once, since a
                                                        ' Case list stops at its first match.
                                                        vKing3 = vPozicIgrok15(i3, 0) : vRankQueen = vPozicIgrok15(i3, 1) : vQueenPart1 = vPozicIgrok15(i3, 2) : vQueenPart2 = vPozicIgrok15(i3, 6) : vQueenPart3 = vPozicIgrok15(i3, 7) : vNameQueen = vPozicIgrok15(i3, 3)
                                                        ' Select Case True enters the first Case whose
                                                        ' expression is True, so the single condition below
                                                        ' acts as an If. Case Else takes every rejected row.
                                                        Select Case True
                                                            ' Rows whose column 3 equals the king's column 3 are
                                                            ' skipped, which also excludes the king row itself
                                                            ' when it comes up here. Both queen cells in columns
                                                            ' 6 and 7 must fail fAdvantage_loss. Every call in
                                                            ' the condition runs even when an earlier term is
                                                            ' already False, because And does not short-circuit.
                                                            Case Is = vNameQueen <> vNameKing And f2.fAdvantage_loss(vQueenPart2) = False And f2.fAdvantage_loss(vQueenPart3) = False
                                                                ' Reaching this point means the queen row passed the
                                                                ' name and fAdvantage_loss filter. vCell still holds
                                                                ' the queen row's column 0, set at the top of this
                                                                ' i3 iteration, because the filter only calls f2
                                                                ' methods and none of them receives the local vCell.
                                                                vResult1 = 0
                                                                ' vResult1 is reset for every queen row so an
                                                                ' earlier iteration's match cannot carry over. The
                                                                ' two tests then pick the other end of the king
                                                                ' pair. Example: vRankKing = 14, vKingPart1 = 22 and
                                                                ' the queen row's column 0 is 22, so vFlagPlus1
                                                                ' becomes 14. If both king cells are equal, the
                                                                ' first test wins.
                                                                If vResult1 = 0 Then
                                                                    ' The Case in the queen scan admitted this row only
                                                                    ' when vCell equals vRankKing or vKingPart1. One of
                                                                    ' the two tests here must therefore succeed, so
                                                                    ' vResult1 is 1 whenever control gets past them.
                                                                    If vCell = vRankKing Then
                                                                        vFlagPlus1 = vKingPart1
                                                                        vResult1 = 1
                                                                    End If
                                                                End If
                                                                ' This second test runs only when the first one
                                                                ' missed, that is when vCell equals vKingPart1 but
                                                                ' not vRankKing.
                                                                If vResult1 = 0 Then
                                                                    If vCell = vKingPart1 Then
                                                                        vFlagPlus1 = vRankKing
                                                                        vResult1 = 1
                                                                    End If
                                                                End If
                                                                ' Everything below depends on this queen row. If any
                                                                ' deeper step fails, control returns to the queen
                                                                ' scan, which continues with row i3 + 1.
                                                                If vResult1 = 1 Then
                                                                    ' The other end of the king pair must also fail
                                                                    ' fAdvantage_loss before any link is searched. A
                                                                    ' failing end prunes the whole branch under this
                                                                    ' queen row.
                                                                    If f2.fAdvantage_loss(vFlagPlus1) = False Then
                                                                        ' The link table comes from the opposite side. This
                                                                        ' search walks vPozicProtivnik59 while every other
                                                                        ' table here is an Igrok table, and the n = 1 block
                                                                        ' does the reverse. Column 2 of a link row must
                                                                        ' equal one of the two queen cells. Columns 0 and 1
                                                                        ' are the pair it connects.
                                                                        For i4 = 0 To vNumPozicProtivnik59 - 1
                                                                            ' From here vCell holds a link row's column 2, not
                                                                            ' column 0, so the queen row's column 0 is no longer
                                                                            ' available through vCell. Rows of vPozicProtivnik59
                                                                            ' must have at least three columns, and the scan
                                                                            ' reads rows 0 to vNumPozicProtivnik59 - 1.
                                                                            vCell = vPozicProtivnik59(i4, 2)
                                                                            Select Case vCell
                                                                                ' Column 2 is matched against the queen pair from
                                                                                ' columns 1 and 2 of the queen row, not against the
                                                                                ' queen's column 0, which tied the queen row to the
                                                                                ' king.
                                                                                Case Is = vRankQueen, vQueenPart1
                                                                                    vLinkA = vPozicProtivnik59(i4, 0) : vLinkB = vPozicProtivnik59(i4, 1) : vLinkCell = vPozicProtivnik59(i4, 2)
                                                                                    ' Again a single always-true Case, so each link row
                                                                                    ' that touched the queen pair goes straight to the
                                                                                    ' pairing step.
                                                                                    Select Case True
                                                                                        Case Is = True
                                                                                            ' vResult2 must be cleared here because an earlier
                                                                                            ' link row in this same scan may have left it at 1.
                                                                                            ' Without the reset both tests below would be
                                                                                            ' skipped, and vFlagPlus2 would keep the previous
                                                                                            ' row's value.
                                                                                            vResult2 = 0
                                                                                            If vResult2 = 0 Then
                                                                                                ' This uses the same pairing as for the king.
                                                                                                ' vFlagPlus2 becomes the queen cell that the link
                                                                                                ' row did not hit, and it later selects the
                                                                                                ' vPozicIgrok12 row. Example: vRankQueen = 7,
                                                                                                ' vQueenPart1 = 30 and link column 2 = 7 give
                                                                                                ' vFlagPlus2 = 30.
                                                                                                If vCell = vRankQueen Then
                                                                                                    ' When vRankQueen equals vQueenPart1, this first
                                                                                                    ' test wins and vFlagPlus2 takes that same value, so
                                                                                                    ' the result does not depend on which test fires.
                                                                                                    vFlagPlus2 = vQueenPart1
                                                                                                    vResult2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This test is reached only when the link row's
                                                                                            ' column 2 equals vQueenPart1 but not vRankQueen.
                                                                                            If vResult2 = 0 Then
                                                                                                If vCell = vQueenPart1 Then
                                                                                                    vFlagPlus2 = vRankQueen
                                                                                                    vResult2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' The Case in the link scan guarantees that vCell
                                                                                            ' equals one of the two queen cells, so vResult2 is
                                                                                            ' 1 here. The If True below adds no condition
                                                                                            ' either, so every link row that touched the queen
                                                                                            ' pair starts a jack scan.
                                                                                            If vResult2 = 1 Then
                                                                                                If True Then
                                                                                                    ' The jack scan starts at row 0 for each link row.
                                                                                                    ' Rows of vPozicIgrok24 must have at least six
                                                                                                    ' columns, because columns 0 to 5 are read.
                                                                                                    For i5 = 0 To vNumPozicIgrok24 - 1
                                                                                                        ' vCell now holds the jack candidate's column 0.
                                                                                                        ' This overwrites the link row's column 2, which the
                                                                                                        ' link step no longer needs.
                                                                                                        vCell = vPozicIgrok24(i5, 0)
                                                                                                        Select Case vCell
                                                                                                            Case Is = vLinkA, vLinkB
                                                                                                                ' The jack row is a vPozicIgrok24 row whose column 0
                                                                                                                ' is either cell of the link pair. vRankJack (column
                                                                                                                ' 1) stays fixed through the two deeper loops. It is
                                                                                                                ' compared with the king's columns 6 and 7 and with
                                                                                                                ' the ten row's cells.
                                                                                                                vRankJack = vPozicIgrok24(i5, 1) : vStrengthJackAboveQueen = vPozicIgrok24(i5, 4) : vStrengthJackBelowQueen = vPozicIgrok24(i5, 5) : vJackPart1 = vPozicIgrok24(i5, 2) : vJackPart2 = vPozicIgrok24(i5, 3) : vNameJack = vPozicIgrok24(i5, 0)
                                                                                                                ' The jack filter compares columns 2 and 3 with
                                                                                                                ' vNameKing, so the king row chosen several levels
                                                                                                                ' up still constrains the jack row. Both
                                                                                                                ' fAdvantage_loss calls run for every jack row that
                                                                                                                ' matched the link pair, even when a name test is
                                                                                                                ' already False.
                                                                                                                Select Case True
                                                                                                                    ' Columns 2 and 3 of the jack row must both differ
                                                                                                                    ' from the king's column 3. The two cells in columns
                                                                                                                    ' 4 and 5 must fail fAdvantage_loss.
                                                                                                                    Case Is = vJackPart1 <> vNameKing And vJackPart2 <> vNameKing And f2.fAdvantage_loss(vStrengthJackAboveQueen) = False And f2.fAdvantage_loss(vStrengthJackBelowQueen) = False
                                                                                                                        ' This is reached only for jack rows that passed the
                                                                                                                        ' filter. vCell is still this row's column 0, so it
                                                                                                                        ' equals vLinkA or vLinkB, and one of the two tests
                                                                                                                        ' below sets vResult3.
                                                                                                                        vResult3 = 0
                                                                                                                        If vResult3 = 0 Then
                                                                                                                            ' vFlagPlus3 is the link cell the jack row did not
                                                                                                                            ' match, and it chooses the second vPozicIgrok20
                                                                                                                            ' row. Example: link pair 40 and 41 with jack column
                                                                                                                            ' 0 = 41 gives vFlagPlus3 = 40.
                                                                                                                            If vCell = vLinkA Then
                                                                                                                                vFlagPlus3 = vLinkB
                                                                                                                                vResult3 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        ' This runs only when the jack row's column 0 equals
                                                                                                                        ' vLinkB but not vLinkA. If the two link cells are
                                                                                                                        ' equal, the first test has already set vFlagPlus3
                                                                                                                        ' to that same value.
                                                                                                                        If vResult3 = 0 Then
                                                                                                                            If vCell = vLinkB Then
                                                                                                                                vFlagPlus3 = vLinkA
                                                                                                                                vResult3 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        ' As in the earlier steps, vResult3 is 1 here, so
                                                                                                                        ' each jack row that passed its filter leads to a
                                                                                                                        ' full second scan of vPozicIgrok20.
                                                                                                                        If vResult3 = 1 Then
                                                                                                                            If True Then
                                                                                                                                ' Every vPozicIgrok20 row whose column 0 equals
                                                                                                                                ' vFlagPlus3 gets a turn, including duplicates, in
                                                                                                                                ' table order.
                                                                                                                                For i6 = 0 To vNumPozicIgrok20 - 1
                                                                                                                                    ' This second scan of vPozicIgrok20 uses its own
                                                                                                                                    ' counter i6, so the first scan's position i1 is
                                                                                                                                    ' kept. If vFlagPlus3 equals vAce, the row that
                                                                                                                                    ' started the chain can be picked again here as the
                                                                                                                                    ' second row.
                                                                                                                                    vCell = vPozicIgrok20(i6, 0)
                                                                                                                                    Select Case vCell
                                                                                                                                        Case Is = vFlagPlus3
                                                                                                                                            ' This second vPozicIgrok20 row supplies vRankAce2
                                                                                                                                            ' (column 1), the cell played if the rest of the
                                                                                                                                            ' chain holds. Unlike the first vPozicIgrok20 row,
                                                                                                                                            ' it is not passed through fPosRoundPos.
                                                                                                                                            vJack2 = vPozicIgrok20(i6, 0) : vRankAce2 = vPozicIgrok20(i6, 1) : vAcePart1 = vPozicIgrok20(i6, 3) : vStrengthAce1 = vPozicIgrok20(i6, 4) : vStrengthAce2 = vPozicIgrok20(i6, 5)
                                                                                                                                            ' Again a single always-true Case. The row is taken
                                                                                                                                            ' as soon as its column 0 equals vFlagPlus3, with no
                                                                                                                                            ' check on its other columns at this level.
                                                                                                                                            Select Case True
                                                                                                                                                Case Is = True
                                                                                                                                                    ' The ten row is chosen by vFlagPlus2, the queen
                                                                                                                                                    ' cell left over from the link step, not by anything
                                                                                                                                                    ' on the jack side.
                                                                                                                                                    For i7 = 0 To vNumPozicIgrok12 - 1
                                                                                                                                                        ' Rows of vPozicIgrok12 must have at least six
                                                                                                                                                        ' columns, because columns 0, 1, 3, 4 and 5 are
                                                                                                                                                        ' read. The scan restarts at row 0 for each second
                                                                                                                                                        ' vPozicIgrok20 row.
                                                                                                                                                        vCell = vPozicIgrok12(i7, 0)
                                                                                                                                                        Select Case vCell
                                                                                                                                                            Case Is = vFlagPlus2
                                                                                                                                                                ' The ten row is the vPozicIgrok12 row whose column
                                                                                                                                                                ' 0 equals vFlagPlus2. Its three cells, in columns
                                                                                                                                                                ' 1, 3 and 4, take part in the pairing below. The
                                                                                                                                                                ' cell in column 5 must fail fAdvantage_loss.
                                                                                                                                                                vAce3 = vPozicIgrok12(i7, 0) : vRankTen = vPozicIgrok12(i7, 1) : vTenPart1 = vPozicIgrok12(i7, 3) : vTenPart2 = vPozicIgrok12(i7, 4) : vTenSum = vPozicIgrok12(i7, 5) : vTenStrengthButt = vPozicIgrok12(i7, 5)
                                                                                                                                                                Select Case True
                                                                                                                                                                    Case Is = f2.fAdvantage_loss(vTenSum) = False And f2.fAdvantage_loss(vTenStrengthButt) = False
                                                                                                                                                                        ' vCell equals vFlagPlus2 here. The king pair in
                                                                                                                                                                        ' columns 6 and 7 and vRankJack were fixed at the
                                                                                                                                                                        ' king and jack levels. The outcome of this pairing
                                                                                                                                                                        ' therefore depends only on those two rows, yet it
                                                                                                                                                                        ' is worked out again for every ten row reached
                                                                                                                                                                        ' under them.
                                                                                                                                                                        vResult4 = 0
                                                                                                                                                                        If vResult4 = 0 Then
                                                                                                                                                                            ' vRankJack must equal one of the king's cells in
                                                                                                                                                                            ' columns 6 and 7. The other becomes vFlagPlus4 and
                                                                                                                                                                            ' must fail fAdvantage_loss. Example: vKingPart2 =
                                                                                                                                                                            ' 3, vKingPart3 = 9 and vRankJack = 9 give
                                                                                                                                                                            ' vFlagPlus4 = 3. If vRankJack matches neither, this
                                                                                                                                                                            ' ten row is dropped.
                                                                                                                                                                            If vKingPart2 = vRankJack Then
                                                                                                                                                                                ' Here vRankJack equals the king's column 6, so
                                                                                                                                                                                ' column 7 is the cell left to screen.
                                                                                                                                                                                vFlagPlus4 = vKingPart3
                                                                                                                                                                                vResult4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' This is checked only when vKingPart2 differs from
                                                                                                                                                                        ' vRankJack. If both king cells equal vRankJack, the
                                                                                                                                                                        ' first test has already set vFlagPlus4 to that same
                                                                                                                                                                        ' value.
                                                                                                                                                                        If vResult4 = 0 Then
                                                                                                                                                                            If vKingPart3 = vRankJack Then
                                                                                                                                                                                vFlagPlus4 = vKingPart2
                                                                                                                                                                                vResult4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' Unlike the earlier flags, vResult4 can be 0 here.
                                                                                                                                                                        ' A jack row whose column 1 matches neither king
                                                                                                                                                                        ' cell in columns 6 and 7 lets no ten row through.
                                                                                                                                                                        If vResult4 = 1 Then
                                                                                                                                                                            If f2.fAdvantage_loss(vFlagPlus4) = False Then
                                                                                                                                                                                ' From here on the ten row's own cells are used.
                                                                                                                                                                                ' vResult5 is cleared so that a match left by a
                                                                                                                                                                                ' previous ten row cannot carry over into this one.
                                                                                                                                                                                vResult5 = 0
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    ' vRankAce2 must be one of the ten row's three
                                                                                                                                                                                    ' cells. The remaining two, in column order, become
                                                                                                                                                                                    ' vOther1 and vOther2. Example: cells 5, 9 and 12
                                                                                                                                                                                    ' with vRankAce2 = 9 give vOther1 = 5 and vOther2 =
                                                                                                                                                                                    ' 12. If vRankAce2 is none of them, the chain stops
                                                                                                                                                                                    ' here. When cells repeat, the first matching test
                                                                                                                                                                                    ' wins.
                                                                                                                                                                                    If vRankAce2 = vRankTen Then
                                                                                                                                                                                        ' vRankAce2 equals vRankTen, so the two cells kept
                                                                                                                                                                                        ' are columns 3 and 4, in that order.
                                                                                                                                                                                        vOther1 = vTenPart1
                                                                                                                                                                                        vOther2 = vTenPart2
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' This is tried only when vRankAce2 differs from
                                                                                                                                                                                ' vRankTen. The cells kept in vOther1 and vOther2
                                                                                                                                                                                ' stay in column order, with vRankTen before
                                                                                                                                                                                ' vTenPart2.
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    If vRankAce2 = vTenPart1 Then
                                                                                                                                                                                        vOther1 = vRankTen
                                                                                                                                                                                        vOther2 = vTenPart2
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' This is the last alternative, for vRankAce2 equal
                                                                                                                                                                                ' to vTenPart2 only. If none of the three tests
                                                                                                                                                                                ' matched, vResult5 stays 0 and this ten row ends
                                                                                                                                                                                ' the chain.
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    If vRankAce2 = vTenPart2 Then
                                                                                                                                                                                        vOther1 = vRankTen
                                                                                                                                                                                        vOther2 = vTenPart1
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' vOther1 and vOther2 are read only under this flag,
                                                                                                                                                                                ' so values left from an earlier ten row are never
                                                                                                                                                                                ' used for this one.
                                                                                                                                                                                If vResult5 = 1 Then
                                                                                                                                                                                    vResult6 = 0
                                                                                                                                                                                    If vResult6 = 0 Then
                                                                                                                                                                                        ' vRankJack must be one of the two cells left over.
                                                                                                                                                                                        ' The last remaining cell, vFlagPlus5, must fail
                                                                                                                                                                                        ' fAdvantage_loss. Continuing the example above,
                                                                                                                                                                                        ' vRankJack = 12 leaves vFlagPlus5 = 5.
                                                                                                                                                                                        If vRankJack = vOther1 Then
                                                                                                                                                                                            vFlagPlus5 = vOther2
                                                                                                                                                                                            vResult6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    ' This is tried only when vRankJack differs from
                                                                                                                                                                                    ' vOther1. Example: vOther1 = 5, vOther2 = 12 and
                                                                                                                                                                                    ' vRankJack = 5 give vFlagPlus5 = 12 from the first
                                                                                                                                                                                    ' test instead.
                                                                                                                                                                                    If vResult6 = 0 Then
                                                                                                                                                                                        If vRankJack = vOther2 Then
                                                                                                                                                                                            vFlagPlus5 = vOther1
                                                                                                                                                                                            vResult6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    ' vResult6 is 0 when vRankJack is neither leftover
                                                                                                                                                                                    ' cell. This can happen even after vRankJack matched
                                                                                                                                                                                    ' a king cell in the vResult4 step, because the two
                                                                                                                                                                                    ' steps test different cells.
                                                                                                                                                                                    If vResult6 = 1 Then
                                                                                                                                                                                        ' This fAdvantage_loss test is the last cell screen.
                                                                                                                                                                                        ' After it, only the target cell vRankAce2 itself is
                                                                                                                                                                                        ' checked.
                                                                                                                                                                                        If f2.fAdvantage_loss(vFlagPlus5) = False Then
                                                                                                                                                                                            ' And binds tighter than Or, so the bracket reads
                                                                                                                                                                                            ' (Igrok = "+" And
                                                                                                                                                                                            ' fCheck_DangerousCagesAtDagger(...) = False) Or
                                                                                                                                                                                            ' Igrok = "0". The danger result decides only when
                                                                                                                                                                                            ' Igrok is "+". And does not short-circuit, so
                                                                                                                                                                                            ' fCheck_DangerousCagesAtDagger is still called when
                                                                                                                                                                                            ' Igrok is not "+".
                                                                                                                                                                                            If f2.fCourseIsResolved_2(vRankAce2, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vRankAce2) = False Or Igrok = "0") Then
                                                                                                                                                                                                ' The chosen cell goes into vPozicIgrok. vFlag3 = 1
                                                                                                                                                                                                ' marks it as set by this search.
                                                                                                                                                                                                vPozicIgrok = vRankAce2
                                                                                                                                                                                                ' This method only ever writes 1 to vFlag3, here and
                                                                                                                                                                                                ' in the n = 1 block, so a 1 left by an earlier call
                                                                                                                                                                                                ' stays when no chain is found. A caller that needs
                                                                                                                                                                                                ' to know whether this call chose a move has to
                                                                                                                                                                                                ' clear vFlag3 before calling.
                                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                                ' The first complete chain in table order wins and
                                                                                                                                                                                                ' later rows are never examined. Reordering any of
                                                                                                                                                                                                ' the tables can therefore change the chosen move.
                                                                                                                                                                                                Exit Sub
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                End Select
                                                                                                                                                            ' A ten row whose column 0 is not vFlagPlus2 is
                                                                                                                                                            ' skipped. The i7 scan goes on, and when it ends
                                                                                                                                                            ' control returns to the i6 scan for the next second
                                                                                                                                                            ' vPozicIgrok20 row.
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    Next
                                                                                                                                            End Select
                                                                                                                                        ' A row whose column 0 is not vFlagPlus3 is skipped
                                                                                                                                        ' without its other columns being read.
                                                                                                                                        Case Else
                                                                                                                                    End Select
                                                                                                                                Next
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            ' A jack row whose column 0 is neither link cell is
                                                                                                            ' skipped. When the jack scan ends, the link scan
                                                                                                            ' resumes at row i4 + 1.
                                                                                                            Case Else
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                ' Link rows whose column 2 touches neither queen
                                                                                ' cell fall here and are ignored.
                                                                                Case Else
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            ' Queen rows rejected by the name or fAdvantage_loss
                                                            ' filter land here, and the queen scan moves on to
                                                            ' row i3 + 1.
                                                            Case Else
                                                        End Select
                                                    ' Rows whose column 0 is neither cell of the king
                                                    ' pair are not queen candidates.
                                                    Case Else
                                                End Select
                                            Next
                                    End Select
                                ' Rows not matching vAce are skipped. When the king scan ends, the
                                ' outer scan continues with row i1 + 1 of vPozicIgrok20, and
                                ' reaching its end without a match leaves this block.
                                Case Else
                            End Select
                        Next
                    End If
                Next
            End If
        End If

        ' Runs only for n = 1 with Protivnik = "0". It follows the n = 2 search step for step,
        ' with these differences: Protivnik tables, fAdvantage_prize_4Z in place of
        ' fAdvantage_loss, the Igrok link table, and one extra fCourseIsResolved_2 call at the
        ' end. A change to either block usually needs the matching change in the other.
        If n = 1 Then
            ' Protivnik is compared as a string, just as Igrok is above, and only "0" opens the
            ' search. The final target test further down still reads Igrok, not Protivnik, so that
            ' check depends on the other side's marker.
            If Protivnik = "0" Then
                ' The outer scan covers rows 0 to vNumPozicProtivnik20 - 1. All of them must exist
                ' in vPozicProtivnik20, each with at least six columns, because column 5 is read
                ' before the gate.
                For i1 = 0 To vNumPozicProtivnik20 - 1
                    vAce = vPozicProtivnik20(i1, 0) : vRankAce = vPozicProtivnik20(i1, 1) : vNameAce = vPozicProtivnik20(i1, 3) : vStrengthAceLeft = vPozicProtivnik20(i1, 4) : vStrengthAceRight = vPozicProtivnik20(i1, 5)
                    ' The same fPosRoundPos gate as on the Igrok side decides which Protivnik
                    ' 20 rows start a chain.
                    If f2.fPosRoundPos(vAce, vRankAce) = True Then
                        ' King rows come from vPozicProtivnik15 and are matched on column 0
                        ' against vAce, as on the Igrok side.
                        For i2 = 0 To vNumPozicProtivnik15 - 1
                            vCell = vPozicProtivnik15(i2, 0)
                            Select Case vCell
                                Case Is = vAce
                                    ' These columns have the same roles as on the Igrok side: 1
                                    ' and 2 hold the pair the queen joins, 6 and 7 the pair
                                    ' vRankJack must hit, and 3 the name compared later. Rows
                                    ' therefore need at least eight columns.
                                    vKing2 = vPozicProtivnik15(i2, 0) : vRankKing = vPozicProtivnik15(i2, 1) : vKingPart1 = vPozicProtivnik15(i2, 2) : vKingPart2 = vPozicProtivnik15(i2, 6) : vKingPart3 = vPozicProtivnik15(i2, 7) : vNameKing = vPozicProtivnik15(i2, 3)
                                    Select Case True
                                        Case Is = True
                                            ' The queen scan walks vPozicProtivnik15 again with
                                            ' its own counter, so king and queen rows come from
                                            ' one table and can be any two rows of it.
                                            For i3 = 0 To vNumPozicProtivnik15 - 1
                                                ' vCell takes the Protivnik queen candidate's column
                                                ' 0, which must equal vRankKing or vKingPart1 for
                                                ' the row to be considered.
                                                vCell = vPozicProtivnik15(i3, 0)
                                                Select Case vCell
                                                    Case Is = vRankKing, vKingPart1
                                                        vKing3 = vPozicProtivnik15(i3, 0) : vRankQueen = vPozicProtivnik15(i3, 1) : vQueenPart1 = vPozicProtivnik15(i3, 2) : vQueenPart2 = vPozicProtivnik15(i3, 6) : vQueenPart3 = vPozicProtivnik15(i3, 7) : vNameQueen = vPozicProtivnik15(i3, 3)
                                                        Select Case True
                                                            ' This is the same filter as the n = 2 queen test.
                                                            ' Every cell the n = 2 block tests with
                                                            ' fAdvantage_loss is tested here with
                                                            ' fAdvantage_prize_4Z.
                                                            Case Is = vNameQueen <> vNameKing And f2.fAdvantage_prize_4Z(vQueenPart2) = False And f2.fAdvantage_prize_4Z(vQueenPart3) = False
                                                                ' The queen row passed its filter. vCell still holds
                                                                ' its column 0, equal to vRankKing or vKingPart1, so
                                                                ' one of the two tests below sets vFlagPlus1 to the
                                                                ' other king cell.
                                                                vResult1 = 0
                                                                If vResult1 = 0 Then
                                                                    If vCell = vRankKing Then
                                                                        vFlagPlus1 = vKingPart1
                                                                        vResult1 = 1
                                                                    End If
                                                                End If
                                                                If vResult1 = 0 Then
                                                                    If vCell = vKingPart1 Then
                                                                        vFlagPlus1 = vRankKing
                                                                        vResult1 = 1
                                                                    End If
                                                                End If
                                                                ' Any failure deeper down returns control to the
                                                                ' Protivnik queen scan, which goes on with row i3 +
                                                                ' 1.
                                                                If vResult1 = 1 Then
                                                                    ' The other end of the king pair must fail
                                                                    ' fAdvantage_prize_4Z before the link table is
                                                                    ' walked.
                                                                    If f2.fAdvantage_prize_4Z(vFlagPlus1) = False Then
                                                                        ' Mirror of the n = 2 link step: the Protivnik
                                                                        ' search reads vPozicIgrok59. Keep this swap when
                                                                        ' editing either block.
                                                                        For i4 = 0 To vNumPozicIgrok59 - 1
                                                                            ' vCell now holds column 2 of a vPozicIgrok59 row.
                                                                            ' These rows must have at least three columns, and
                                                                            ' the scan runs to vNumPozicIgrok59 - 1.
                                                                            vCell = vPozicIgrok59(i4, 2)
                                                                            Select Case vCell
                                                                                Case Is = vRankQueen, vQueenPart1
                                                                                    ' vLinkA and vLinkB are the Igrok link row's columns
                                                                                    ' 0 and 1. One of them must be a Protivnik jack
                                                                                    ' row's column 0.
                                                                                    vLinkA = vPozicIgrok59(i4, 0) : vLinkB = vPozicIgrok59(i4, 1) : vLinkCell = vPozicIgrok59(i4, 2)
                                                                                    Select Case True
                                                                                        Case Is = True
                                                                                            ' vResult2 is cleared for each link row, as in the
                                                                                            ' Igrok block. Example: vRankQueen = 7, vQueenPart1
                                                                                            ' = 30 and a link column 2 of 30 give vFlagPlus2 =
                                                                                            ' 7.
                                                                                            vResult2 = 0
                                                                                            If vResult2 = 0 Then
                                                                                                If vCell = vRankQueen Then
                                                                                                    vFlagPlus2 = vQueenPart1
                                                                                                    vResult2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vResult2 = 0 Then
                                                                                                If vCell = vQueenPart1 Then
                                                                                                    vFlagPlus2 = vRankQueen
                                                                                                    vResult2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' vResult2 is 1 here for every link row that touched
                                                                                            ' the queen pair, so each such row opens a scan of
                                                                                            ' vPozicProtivnik24.
                                                                                            If vResult2 = 1 Then
                                                                                                If True Then
                                                                                                    ' Jack rows come from vPozicProtivnik24, scanned
                                                                                                    ' from row 0 for each link row. Their column 0 must
                                                                                                    ' equal vLinkA or vLinkB, and each row needs at
                                                                                                    ' least six columns.
                                                                                                    For i5 = 0 To vNumPozicProtivnik24 - 1
                                                                                                        vCell = vPozicProtivnik24(i5, 0)
                                                                                                        Select Case vCell
                                                                                                            Case Is = vLinkA, vLinkB
                                                                                                                ' These jack values have the same column roles as on
                                                                                                                ' the Igrok side. vRankJack stays fixed through the
                                                                                                                ' second vPozicProtivnik20 scan and the
                                                                                                                ' vPozicProtivnik12 scan below.
                                                                                                                vRankJack = vPozicProtivnik24(i5, 1) : vStrengthJackAboveQueen = vPozicProtivnik24(i5, 4) : vStrengthJackBelowQueen = vPozicProtivnik24(i5, 5) : vJackPart1 = vPozicProtivnik24(i5, 2) : vJackPart2 = vPozicProtivnik24(i5, 3) : vNameJack = vPozicProtivnik24(i5, 0)
                                                                                                                Select Case True
                                                                                                                    ' Columns 2 and 3 must differ from the Protivnik
                                                                                                                    ' king row's column 3, and the cells in columns 4
                                                                                                                    ' and 5 must fail fAdvantage_prize_4Z. And evaluates
                                                                                                                    ' every term, so both fAdvantage_prize_4Z calls run
                                                                                                                    ' even when a name test is already False.
                                                                                                                    Case Is = vJackPart1 <> vNameKing And vJackPart2 <> vNameKing And f2.fAdvantage_prize_4Z(vStrengthJackAboveQueen) = False And f2.fAdvantage_prize_4Z(vStrengthJackBelowQueen) = False
                                                                                                                        ' vFlagPlus3 becomes the link cell the jack row did
                                                                                                                        ' not match. Example: link pair 40 and 41 with jack
                                                                                                                        ' column 0 = 40 gives vFlagPlus3 = 41.
                                                                                                                        vResult3 = 0
                                                                                                                        If vResult3 = 0 Then
                                                                                                                            If vCell = vLinkA Then
                                                                                                                                vFlagPlus3 = vLinkB
                                                                                                                                vResult3 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If vResult3 = 0 Then
                                                                                                                            If vCell = vLinkB Then
                                                                                                                                vFlagPlus3 = vLinkA
                                                                                                                                vResult3 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If vResult3 = 1 Then
                                                                                                                            If True Then
                                                                                                                                ' This second pass over vPozicProtivnik20 is counted
                                                                                                                                ' by i6, so the outer i1 scan keeps its place. Rows
                                                                                                                                ' are taken when column 0 equals vFlagPlus3, and
                                                                                                                                ' this row does not go through fPosRoundPos.
                                                                                                                                For i6 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                    vCell = vPozicProtivnik20(i6, 0)
                                                                                                                                    Select Case vCell
                                                                                                                                        Case Is = vFlagPlus3
                                                                                                                                            ' vRankAce2, column 1 of this Protivnik row, is the
                                                                                                                                            ' cell written to vPozicIgrok if the rest of the
                                                                                                                                            ' chain holds.
                                                                                                                                            vJack2 = vPozicProtivnik20(i6, 0) : vRankAce2 = vPozicProtivnik20(i6, 1) : vAcePart1 = vPozicProtivnik20(i6, 3) : vStrengthAce1 = vPozicProtivnik20(i6, 4) : vStrengthAce2 = vPozicProtivnik20(i6, 5)
                                                                                                                                            Select Case True
                                                                                                                                                Case Is = True
                                                                                                                                                    ' The ten row is chosen by vFlagPlus2, the queen
                                                                                                                                                    ' cell left over from the link step, from
                                                                                                                                                    ' vPozicProtivnik12, whose rows must have at least
                                                                                                                                                    ' six columns.
                                                                                                                                                    For i7 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                        vCell = vPozicProtivnik12(i7, 0)
                                                                                                                                                        Select Case vCell
                                                                                                                                                            Case Is = vFlagPlus2
                                                                                                                                                                ' Columns 1, 3 and 4 give the three ten cells, and
                                                                                                                                                                ' column 5 feeds both vTenSum and vTenStrengthButt.
                                                                                                                                                                vAce3 = vPozicProtivnik12(i7, 0) : vRankTen = vPozicProtivnik12(i7, 1) : vTenPart1 = vPozicProtivnik12(i7, 3) : vTenPart2 = vPozicProtivnik12(i7, 4) : vTenSum = vPozicProtivnik12(i7, 5) : vTenStrengthButt = vPozicProtivnik12(i7, 5)
                                                                                                                                                                Select Case True
                                                                                                                                                                    ' The cell in column 5 of the Protivnik ten row must
                                                                                                                                                                    ' fail fAdvantage_prize_4Z.
                                                                                                                                                                    Case Is = f2.fAdvantage_prize_4Z(vTenSum) = False And f2.fAdvantage_prize_4Z(vTenStrengthButt) = False
                                                                                                                                                                        ' vRankJack must equal vKingPart2 or vKingPart3, the
                                                                                                                                                                        ' Protivnik king row's columns 6 and 7, and the
                                                                                                                                                                        ' other cell becomes vFlagPlus4. Example: vKingPart2
                                                                                                                                                                        ' = 3, vKingPart3 = 9 and vRankJack = 3 give
                                                                                                                                                                        ' vFlagPlus4 = 9.
                                                                                                                                                                        vResult4 = 0
                                                                                                                                                                        If vResult4 = 0 Then
                                                                                                                                                                            If vKingPart2 = vRankJack Then
                                                                                                                                                                                vFlagPlus4 = vKingPart3
                                                                                                                                                                                vResult4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If vResult4 = 0 Then
                                                                                                                                                                            If vKingPart3 = vRankJack Then
                                                                                                                                                                                vFlagPlus4 = vKingPart2
                                                                                                                                                                                vResult4 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If vResult4 = 1 Then
                                                                                                                                                                            ' The leftover king cell is screened by
                                                                                                                                                                            ' fAdvantage_prize_4Z. If the call returns True,
                                                                                                                                                                            ' this ten row is dropped and the i7 scan continues.
                                                                                                                                                                            If f2.fAdvantage_prize_4Z(vFlagPlus4) = False Then
                                                                                                                                                                                ' vRankAce2 must be one of the ten row's cells in
                                                                                                                                                                                ' columns 1, 3 and 4, and the other two go to
                                                                                                                                                                                ' vOther1 and vOther2 in column order. Example:
                                                                                                                                                                                ' cells 5, 9 and 12 with vRankAce2 = 12 give vOther1
                                                                                                                                                                                ' = 5 and vOther2 = 9.
                                                                                                                                                                                vResult5 = 0
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    If vRankAce2 = vRankTen Then
                                                                                                                                                                                        vOther1 = vTenPart1
                                                                                                                                                                                        vOther2 = vTenPart2
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    If vRankAce2 = vTenPart1 Then
                                                                                                                                                                                        vOther1 = vRankTen
                                                                                                                                                                                        vOther2 = vTenPart2
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If vResult5 = 0 Then
                                                                                                                                                                                    If vRankAce2 = vTenPart2 Then
                                                                                                                                                                                        vOther1 = vRankTen
                                                                                                                                                                                        vOther2 = vTenPart1
                                                                                                                                                                                        vResult5 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' If vRankAce2 matched none of the three ten cells,
                                                                                                                                                                                ' vResult5 is 0 and the chain ends for this ten row.
                                                                                                                                                                                If vResult5 = 1 Then
                                                                                                                                                                                    ' vRankJack must equal vOther1 or vOther2, and the
                                                                                                                                                                                    ' remaining cell becomes vFlagPlus5. Continuing the
                                                                                                                                                                                    ' example, vRankJack = 9 leaves vFlagPlus5 = 5.
                                                                                                                                                                                    vResult6 = 0
                                                                                                                                                                                    If vResult6 = 0 Then
                                                                                                                                                                                        If vRankJack = vOther1 Then
                                                                                                                                                                                            vFlagPlus5 = vOther2
                                                                                                                                                                                            vResult6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If vResult6 = 0 Then
                                                                                                                                                                                        If vRankJack = vOther2 Then
                                                                                                                                                                                            vFlagPlus5 = vOther1
                                                                                                                                                                                            vResult6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If vResult6 = 1 Then
                                                                                                                                                                                        ' The last remaining ten cell must fail
                                                                                                                                                                                        ' fAdvantage_prize_4Z, just as it must fail
                                                                                                                                                                                        ' fAdvantage_loss in the n = 2 block.
                                                                                                                                                                                        If f2.fAdvantage_prize_4Z(vFlagPlus5) = False Then
                                                                                                                                                                                            ' Unlike the n = 2 block, the target must pass
                                                                                                                                                                                            ' fCourseIsResolved_2 both for n (here 1) and for 2.
                                                                                                                                                                                            ' Dropping the second call would accept cells that
                                                                                                                                                                                            ' fail the check the n = 2 block applies to its own
                                                                                                                                                                                            ' moves.
                                                                                                                                                                                            If f2.fCourseIsResolved_2(vRankAce2, n) = True And f2.fCourseIsResolved_2(vRankAce2, 2) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vRankAce2) = False Or Igrok = "0") Then
                                                                                                                                                                                                ' On the Protivnik side too, the result goes into
                                                                                                                                                                                                ' vPozicIgrok, the same variable the n = 2 search
                                                                                                                                                                                                ' fills.
                                                                                                                                                                                                vPozicIgrok = vRankAce2
                                                                                                                                                                                                ' vFlag3 is set together with vPozicIgrok, as in the
                                                                                                                                                                                                ' n = 2 block.
                                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                                ' Exit Sub leaves all seven loops at once, so the
                                                                                                                                                                                                ' first chain found in Protivnik table order is the
                                                                                                                                                                                                ' one kept.
                                                                                                                                                                                                Exit Sub
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                End Select
                                                                                                                                                            ' Ten rows of vPozicProtivnik12 whose column 0 is
                                                                                                                                                            ' not vFlagPlus2 are passed over.
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    Next
                                                                                                                                            End Select
                                                                                                                                        ' Rows of the second vPozicProtivnik20 scan whose
                                                                                                                                        ' column 0 is not vFlagPlus3 are passed over.
                                                                                                                                        Case Else
                                                                                                                                    End Select
                                                                                                                                Next
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            ' Jack rows not on the link pair are skipped. When
                                                                                                            ' the jack scan ends, the vPozicIgrok59 scan resumes
                                                                                                            ' with its next row.
                                                                                                            Case Else
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                ' Link rows whose column 2 misses the queen pair are
                                                                                ' ignored.
                                                                                Case Else
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            ' Queen rows rejected by the name or
                                                            ' fAdvantage_prize_4Z filter end here.
                                                            Case Else
                                                        End Select
                                                    ' Rows whose column 0 is neither cell of the king
                                                    ' pair are skipped.
                                                    Case Else
                                                End Select
                                            Next
                                    End Select
                                ' Rows not matching vAce are skipped. The king scan then
                                ' continues, and after it the outer vPozicProtivnik20 scan moves
                                ' to row i1 + 1.
                                Case Else
                            End Select
                        Next
                    End If
                Next
            End If
        End If

    End Sub

End Class

Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for one defensive chain. n = 2 scans the player tables and n = 1 scans the opponent
    ''' tables; any other n does nothing. The chain runs as follows: a 31-row gives four aces and
    ''' R1. A 24-row is keyed by the first ace. A 15-row is keyed by one of the other aces. A 24-row
    ''' is keyed by one of the two remaining aces. Another 24-row has that same key. A 15-row is
    ''' keyed by that row's column 1. A 15-row is keyed by the first ace. Finally, a 24-row is keyed
    ''' by that row's column 1 or 2. Each level rescans a whole table for every match above it. With
    ''' one match per level, one 31-row costs 7 scans. With two matches per level it costs 1 + 2 + 4
    ''' + 8 + 16 + 32 + 64 = 127 scans. So 20 rows in every table can mean 127 × 20 × 20 = 50,800
    ''' row reads.
    ''' </summary>
    Private Sub fCombo94(ByVal n As Integer)

        ' In VB.NET one As Integer clause covers every name in a Dim list, so all eight loop
        ' counters are Integer. Locals that are not Static start at 0 on each call. bC1 to bC8 are
        ' numbered by the order they were written, not by depth: the nesting runs bC1, bC2, bC3,
        ' bC7, bC4, bC5, bC6, bC8.
        Dim bC1, bC2, bC3, bC4, bC5, bC6, bC7, bC8 As Integer
        ' J1, J3, J5 and J7 come from the 31-row and keep their values while every deeper scan for
        ' that row runs. J2, J4 and J6 come from the accepted bC2 row and change with each such
        ' row.
        Dim J1, J2, J3, J4, J5, J6, J7 As Integer
        ' R1 comes from column 4 of the 31-row. R3 and R2 come from columns 2 and 3 of the bC2 row
        ' and are compared with track cards at the bC3 and bC7 levels.
        Dim R1, R2, R3 As Integer
        ' R1Comb12 is the single key variable that every level's Select Case reads. The other
        ' three names hold a copy of the bC2 key, a copy of the bC3 key, and column 3 of the bC3
        ' row.
        Dim R1Comb12, V10Comb12, V8V9V5V6, R2Comb12 As Integer
        ' Cards from the bC3 row and the values derived from it by the vFlag1 and vFlag2 steps.
        ' All are reassigned for each bC3 row before they are read.
        Dim J4Comb12_1_15, J4Comb12_2_15, J7Comb12_1_15, J7Comb12_2_15 As Integer
        Dim J4Comb12_3_15, J7Comb12_3_15, J7Comb12_4_15 As Integer
        ' Cards from the bC7 row, plus J4Comb12_7, the ace chosen by the vFlag4 step. They stay
        ' fixed while the bC4 scan under that row runs.
        Dim J4Comb12_12_1, J4Comb12_12_2, J4Comb12_12_3, J4Comb13_3, J4Comb13_4, J7Comb12_7, J4Comb12_7 As Integer
        ' Cards from the bC4 row. Its column 1, J5Comb12_12_1, serves as the bC5 key and as the
        ' value that the vFlag7 step compares.
        Dim J5Comb12_12_1, J5Comb12_12_2, J5Comb12_12_3, J5Comb13_3, J5Comb13_4, J8Comb12_8 As Integer
        ' Cards from the bC5 row. Only columns 3, 6 and 7 take part in later tests, together with
        ' J4Comb12_3_15_40, the partner picked by vFlag6.
        Dim J4Comb12_3_15_0, J4Comb12_3_15_1, J4Comb12_3_15_2, J4Comb12_3_15_3, J4Comb12_3_15_4, R2Comb12_3_15 As Integer
        ' Cards from the bC6 row. Columns 1 and 2 bound the bC8 key, columns 6 and 7 meet the bC4
        ' column 1, and column 3 must match the bC5 row.
        Dim J5Comb12_12_12_3_15, J5Comb12_12_3_15_1, J5Comb12_12_3_15_2, J5Comb12_12_3_15_3, J5Comb12_12_3_15_4, J5Comb12_12_3_15_r As Integer
        ' Cards from the bC8 row, the deepest level. Only columns 1, 4 and 5 are passed to the
        ' first Advantage0 check.
        Dim J6Comb12_12_1, J6Comb12_12_2, J6Comb12_12_3, J6Comb13_3, J6Comb13_4, J9Comb12_9 As Integer
        ' The three partner cards. Each is assigned only inside its own flag branch and is checked
        ' in the final Advantage0 test before a result is stored.
        Dim J5Comb12_12_10_40, J4Comb12_3_15_40, J5Comb12_12_3_15_40 As Integer
        ' Flags are plain Integers that hold 0 or 1. Each is reset to 0 right before its own
        ' tests. vFlag3 is not declared here: the name used on success is a member of the class.
        Dim vFlag1, vFlag2, vFlag4, vFlag5, vFlag6, vFlag7 As Integer

        'ИГРОК. Комбинация защиты 12.

        If n = 2 Then

            ' Only rows 0 to count minus 1 are read. With a count of zero the branch does nothing
            ' and vFlag3 keeps its prior value. Every card variable below is assigned before it is
            ' read within the same 31-row, so nothing carries from one 31-row to the next.
            For bC1 = 0 To vNumPozicIgrok31 - 1

                ' J1 is read in three places further down: as the key of the bC2 rows, as the key
                ' of the bC6 rows, and as the value stored on success. Nothing inside the deeper
                ' loops assigns it.
                J1 = vPozicIgrok31(bC1, 0) '1-й туз на руках
                ' J3 is tested first among the three bC3 keys. So when J3 shares a value with J5
                ' or J7, its branch decides the leftover pair.
                J3 = vPozicIgrok31(bC1, 1) '2-й туз на руках
                J5 = vPozicIgrok31(bC1, 2) '3-й туз на руках
                ' With J5, J7 is one of the two values that can become leftovers of the bC3 step.
                ' A leftover can then key a bC7 row.
                J7 = vPozicIgrok31(bC1, 3) '4-й туз на руках
                ' Column 4 of the 31-row, so every 31-row needs at least five columns. R1 stays
                ' fixed for every deeper scan of this row.
                R1 = vPozicIgrok31(bC1, 4) 'Карта, принадлежащая либо V11, либо V13

                ' Because the condition is the constant True, this scan is reached for every
                ' 31-row. Only a 24-table count of zero or less leaves it empty, since For 0 To -1
                ' runs no passes.
                If True Then '(1)
                    ' The bound vNumPozicIgrok24 - 1 is evaluated once, when the loop starts. A
                    ' count larger than the first dimension of vPozicIgrok24 makes the row read
                    ' throw IndexOutOfRangeException.
                    For bC2 = 0 To vNumPozicIgrok24 - 1

                        ' Only rows whose key equals the first ace J1 are used. Rows with any
                        ' other key fall through to the empty Case Else.
                        R1Comb12 = vPozicIgrok24(bC2, 0) 'Карта, принадлежащая V10
                        ' With a single Case value this Select Case acts like If R1Comb12 = J1. It
                        ' compares against the J1 of the current 31-row.
                        Select Case R1Comb12
                            Case J1 'если R1Comb12=J1
                                ' Column 1 of the bC2 row. Besides its own advantage test, J2 must
                                ' later be found in column 1 or 2 of the bC3 row.
                                J2 = vPozicIgrok24(bC2, 1)
                                ' J4 and J6 come from columns 4 and 5. They take part only in the
                                ' three-way advantage test just below and are not read at any
                                ' deeper level.
                                J4 = vPozicIgrok24(bC2, 4)
                                J6 = vPozicIgrok24(bC2, 5)
                                ' R3 is the second argument of all three fNotToLoseAdvantage
                                ' calls. Later, column 3 of the bC3 row and both track cards of
                                ' the bC7 row must differ from it.
                                R3 = vPozicIgrok24(bC2, 2) 'Карта, принадлежащая любой из дорожек
                                ' R2 is not passed to the first test. It is used only in the
                                ' inequality checks at the bC3 and bC7 levels.
                                R2 = vPozicIgrok24(bC2, 3) 'Карта, принадлежащая любой из дорожек
                                ' Because the Case above matched, this copy of column 0 equals J1
                                ' for every row that reaches here.
                                V10Comb12 = vPozicIgrok24(bC2, 0) 'Карта, принадлежащая V10
                                ' Columns 1, 4 and 5 of the row are each tested together with R3,
                                ' using the same two extra arguments. The later checks take one
                                ' card only.
                                If (f2.fNotToLoseAdvantage(J2, R3, -1, 0)) And (f2.fNotToLoseAdvantage(J4, R3, -1, 0)) And (f2.fNotToLoseAdvantage(J6, R3, -1, 0)) Then
                                    '(1)

                                    If True Then '(2)
                                        ' These rows are keyed by one of the three other aces.
                                        For bC3 = 0 To vNumPozicIgrok15 - 1

                                            ' Each bC3 row overwrites R1Comb12, which held the bC2
                                            ' key. The bC2 Select Case has already picked its
                                            ' branch, and the outer loop reassigns R1Comb12 on its
                                            ' next pass, so the overwrite does not leak.
                                            R1Comb12 = vPozicIgrok15(bC3, 0)
                                            Select Case R1Comb12
                                                ' The row is taken if its key equals any of the
                                                ' three listed aces. A row keyed only by J1's value
                                                ' is skipped, unless J1 shares that value with J3,
                                                ' J5 or J7.
                                                Case J3, J5, J7 '1-я карта на картах V8, V9, V5 или V6 (2-й/3-й/4-й туз на руках)

                                                    ' Because the Case matched, V8V9V5V6 holds one of
                                                    ' J3, J5 or J7, the same value as R1Comb12 at this
                                                    ' point.
                                                    V8V9V5V6 = vPozicIgrok15(bC3, 0)

                                                    ' Columns 1 and 2 of the bC3 row form the pair in
                                                    ' which J2 must appear. The vFlag2 step picks the
                                                    ' column that does not hold J2.
                                                    J4Comb12_1_15 = vPozicIgrok15(bC3, 1)
                                                    J4Comb12_2_15 = vPozicIgrok15(bC3, 2)
                                                    ' Columns 6 and 7 go straight into the two
                                                    ' fAdvantage_loss tests of the condition below and
                                                    ' are not read after that.
                                                    J7Comb12_1_15 = vPozicIgrok15(bC3, 6)
                                                    J7Comb12_2_15 = vPozicIgrok15(bC3, 7)

                                                    ' R2Comb12 stays fixed for every deeper loop under
                                                    ' this bC3 row. At bC5 it is compared again: column
                                                    ' 3 of each bC5 row must differ from it.
                                                    R2Comb12 = vPozicIgrok15(bC3, 3) 'Вторая карта, принадлежащая V8/V9/V5/V6
                                                    ' The second card of the 15-row (column 3) must
                                                    ' differ from both track cards R3 and R2 of the
                                                    ' first 24-row. Columns 6 and 7 must each pass.
                                                    ' Columns 1 and 2 are checked next, against J2.
                                                    If (R2Comb12 <> R3) And (R2Comb12 <> R2) And (Not f2.fAdvantage_loss(J7Comb12_1_15)) And (Not f2.fAdvantage_loss(J7Comb12_2_15)) Then

                                                        ' Each flag is reset to 0 for every row. A partner
                                                        ' card is read only when its flag became 1 in the
                                                        ' same row, so a value left over from an earlier row
                                                        ' never reaches an advantage check.
                                                        vFlag1 = 0

                                                        ' The Case J3, J5, J7 match means one of these three
                                                        ' tests always fires, so vFlag1 always ends at 1.
                                                        ' The two aces not matched become J4Comb12_3_15 and
                                                        ' J7Comb12_3_15 in hand order. For example, a key
                                                        ' equal to J5 gives J3 and J7. If two aces hold the
                                                        ' same value, the earliest test wins.
                                                        If vFlag1 = 0 Then
                                                            ' Example: aces J3 = 5, J5 = 8, J7 = 2 and a key of
                                                            ' 5 give J4Comb12_3_15 = 8 and J7Comb12_3_15 = 2.
                                                            If (R1Comb12 = J3) Then
                                                                J4Comb12_3_15 = J5
                                                                J7Comb12_3_15 = J7
                                                                ' Setting the flag here stops the next two tests. So
                                                                ' a key that equals both J3 and J7 keeps the J5/J7
                                                                ' pair from this branch.
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        ' Reached with vFlag1 still 0 only when the key
                                                        ' differs from J3.
                                                        If (vFlag1 = 0) Then
                                                            ' With the same aces (5, 8, 2) and a key of 8, the
                                                            ' leftovers are J3 = 5 and J7 = 2.
                                                            If (R1Comb12 = J5) Then
                                                                J4Comb12_3_15 = J3
                                                                J7Comb12_3_15 = J7
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        ' Reached with vFlag1 still 0 only when the key
                                                        ' matched neither J3 nor J5. The Case above leaves
                                                        ' J7 as the only value it can equal.
                                                        If vFlag1 = 0 Then
                                                            ' With aces 5, 8, 2 and a key of 2, the leftovers
                                                            ' are J3 = 5 and J5 = 8. The order of the leftovers
                                                            ' does not matter later, because the bC7 Case
                                                            ' accepts either one.
                                                            If (R1Comb12 = J7) Then
                                                                J4Comb12_3_15 = J3
                                                                J7Comb12_3_15 = J5
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        ' Reset for each bC3 row. J7Comb12_4_15 is read only
                                                        ' inside the vFlag1 and vFlag2 branch, so a partner
                                                        ' left over from an earlier row is never used.
                                                        vFlag2 = 0

                                                        ' J2, column 1 of the first 24-row, must equal
                                                        ' column 1 or column 2 of this 15-row. If it equals
                                                        ' neither, vFlag2 stays 0 and the row is skipped.
                                                        ' J7Comb12_4_15 takes the column that did not match,
                                                        ' and that card gets its own check below.
                                                        If vFlag2 = 0 Then
                                                            ' Example: J2 = 9 with columns 1 and 2 holding 9 and
                                                            ' 4 sets J7Comb12_4_15 to 4.
                                                            If (J2 = J4Comb12_1_15) Then
                                                                J7Comb12_4_15 = J4Comb12_2_15
                                                                ' Once set, the flag stops the column 2 test. If
                                                                ' both columns equal J2, the partner is J2's own
                                                                ' value.
                                                                vFlag2 = 1
                                                            End If
                                                        End If

                                                        ' Reached only when column 1 differs from J2.
                                                        If vFlag2 = 0 Then
                                                            ' Example: J2 = 9 with columns 1 and 2 holding 4 and
                                                            ' 9 also gives a partner of 4.
                                                            If (J2 = J4Comb12_2_15) Then
                                                                J7Comb12_4_15 = J4Comb12_1_15
                                                                vFlag2 = 1
                                                            End If
                                                        End If

                                                        ' A row passes here only when J2 was found in its
                                                        ' column 1 or 2. A failing row is dropped before any
                                                        ' further f2 call.
                                                        If (vFlag1 = 1) And (vFlag2 = 1) Then

                                                            ' This is the column of the bC3 row that did not
                                                            ' match J2.
                                                            If Not f2.fAdvantage_loss(J7Comb12_4_15) Then 'Advantage4 or loss only

                                                                ' These rows are keyed by one of the two aces left
                                                                ' over after the bC3 key.
                                                                For bC7 = 0 To vNumPozicIgrok24 - 1
                                                                    ' R1Comb12 now holds the bC7 key. The bC3 level has
                                                                    ' already used its own key, and it reads the next
                                                                    ' bC3 key at the top of its next pass.
                                                                    R1Comb12 = vPozicIgrok24(bC7, 0)
                                                                    Select Case R1Comb12
                                                                        ' Two alternatives. The ace that keyed the bC3 row
                                                                        ' is not among them, and neither is J1, unless one
                                                                        ' of them shares a value with a leftover.
                                                                        Case J4Comb12_3_15, J7Comb12_3_15
                                                                            ' Columns 1, 4 and 5 feed the three fAdvantage_loss
                                                                            ' calls below. Column 1 is also kept, because column
                                                                            ' 4 or 5 of the bC4 row must repeat it.
                                                                            J4Comb12_12_1 = vPozicIgrok24(bC7, 1)
                                                                            J4Comb12_12_2 = vPozicIgrok24(bC7, 4)
                                                                            J4Comb12_12_3 = vPozicIgrok24(bC7, 5)
                                                                            ' Track cards, columns 2 and 3. They must avoid R3
                                                                            ' and R2 here, and the bC4 row must carry the same
                                                                            ' pair.
                                                                            J4Comb13_3 = vPozicIgrok24(bC7, 2)
                                                                            J4Comb13_4 = vPozicIgrok24(bC7, 3)
                                                                            ' J7Comb12_7 holds this row's key. It is the only
                                                                            ' Case value of the bC4 scan.
                                                                            J7Comb12_7 = vPozicIgrok24(bC7, 0)
                                                                            ' The track cards of this row (columns 2 and 3) must
                                                                            ' differ from both R3 and R2 of the first 24-row,
                                                                            ' and columns 1, 4 and 5 must each pass. And and Or
                                                                            ' do not short-circuit, so every f2 call in this
                                                                            ' condition runs even when an earlier term is
                                                                            ' already False.
                                                                            If (Not ((J4Comb13_3 = R3) Or (J4Comb13_4 = R3) Or (J4Comb13_3 = R2) Or (J4Comb13_4 = R2)) And Not f2.fAdvantage_loss(J4Comb12_12_1) And Not f2.fAdvantage_loss(J4Comb12_12_2) And Not f2.fAdvantage_loss(J4Comb12_12_3)) Then 'Advantage4 or loss only

                                                                                ' Reset for each bC7 row that passes the condition
                                                                                ' above, before the partner ace is worked out.
                                                                                vFlag4 = 0

                                                                                If vFlag4 = 0 Then
                                                                                    ' The Case above means the key equals J4Comb12_3_15
                                                                                    ' or J7Comb12_3_15, so vFlag4 always ends at 1.
                                                                                    ' J4Comb12_7 is the other of the two remaining aces.
                                                                                    ' If both aces hold the same value, the first test
                                                                                    ' wins and the partner equals the key.
                                                                                    If R1Comb12 = J4Comb12_3_15 Then
                                                                                        ' Example: leftovers J4Comb12_3_15 = 8 and
                                                                                        ' J7Comb12_3_15 = 2 with a key of 8 give J4Comb12_7
                                                                                        ' = 2.
                                                                                        J4Comb12_7 = J7Comb12_3_15
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If

                                                                                ' Reached only when the key differs from
                                                                                ' J4Comb12_3_15. The Case then leaves J7Comb12_3_15
                                                                                ' as the only match.
                                                                                If vFlag4 = 0 Then
                                                                                    If (R1Comb12 = J7Comb12_3_15) Then
                                                                                        ' With the same leftovers and a key of 2, J4Comb12_7
                                                                                        ' = 8.
                                                                                        J4Comb12_7 = J4Comb12_3_15
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If

                                                                                ' Because the partner ace is always set by this
                                                                                ' point, the filter that matters here is the
                                                                                ' fAdvantage_loss test on J4Comb12_7 on the next
                                                                                ' line.
                                                                                If (vFlag4 = 1) Then

                                                                                    ' The ace not chosen as this row's key must pass as
                                                                                    ' well before the row is used further.
                                                                                    If Not f2.fAdvantage_loss(J4Comb12_7) Then
                                                                                        ' A full rescan of the 24-table for each accepted
                                                                                        ' bC7 row. The bound is read again from
                                                                                        ' vNumPozicIgrok24 each time the loop starts.
                                                                                        For bC4 = 0 To vNumPozicIgrok24 - 1

                                                                                            ' This scan uses the same key as the accepted bC7
                                                                                            ' row, so that row is a candidate again. It passes
                                                                                            ' the next test only if its own column 1 equals its
                                                                                            ' own column 4 or 5.
                                                                                            R1Comb12 = vPozicIgrok24(bC4, 0)
                                                                                            Select Case R1Comb12

                                                                                                ' Nothing inside this scan assigns J7Comb12_7, so
                                                                                                ' every bC4 row is compared with the same bC7 key.
                                                                                                Case J7Comb12_7

                                                                                                    ' Column 1 of the bC4 row becomes the key of the bC5
                                                                                                    ' scan. It is also the value the vFlag7 step looks
                                                                                                    ' for in columns 6 and 7 of the bC6 row.
                                                                                                    J5Comb12_12_1 = vPozicIgrok24(bC4, 1)
                                                                                                    ' Columns 4 and 5 must contain the bC7 row's column
                                                                                                    ' 1 for the chain to go on. Unlike at the bC7 level,
                                                                                                    ' these columns get no advantage check.
                                                                                                    J5Comb12_12_2 = vPozicIgrok24(bC4, 4)
                                                                                                    J5Comb12_12_3 = vPozicIgrok24(bC4, 5)
                                                                                                    ' Track cards of the bC4 row. They are compared only
                                                                                                    ' with the bC7 track cards, not with R3 or R2.
                                                                                                    J5Comb13_3 = vPozicIgrok24(bC4, 2)
                                                                                                    J5Comb13_4 = vPozicIgrok24(bC4, 3)
                                                                                                    ' Because the Case matched, this copy equals
                                                                                                    ' J7Comb12_7, the key shared by the bC7 and bC4
                                                                                                    ' rows.
                                                                                                    J8Comb12_8 = vPozicIgrok24(bC4, 0)

                                                                                                    ' And binds tighter than Or, so this reads (3 = 3
                                                                                                    ' And 4 = 4) Or (4 = 3 And 3 = 4). The two track
                                                                                                    ' cards of the bC4 row must be the same pair as
                                                                                                    ' those of the bC7 row, in either order. For
                                                                                                    ' example, track cards 7 and 12 on one row match 12
                                                                                                    ' and 7 on the other, but not 7 and 7.
                                                                                                    If J5Comb13_3 = J4Comb13_3 And J5Comb13_4 = J4Comb13_4 Or J5Comb13_4 = J4Comb13_3 And J5Comb13_3 = J4Comb13_4 Then
                                                                                                        ' Column 1 of the bC7 row must reappear as column 4
                                                                                                        ' or column 5 of the bC4 row. If it does not, no bC5
                                                                                                        ' scan starts for this row.
                                                                                                        If J4Comb12_12_1 = J5Comb12_12_2 Or J4Comb12_12_1 = J5Comb12_12_3 Then

                                                                                                            ' The constant True means every bC4 row that passes
                                                                                                            ' both tests above starts its own bC5 scan.
                                                                                                            If True Then

                                                                                                                ' These rows are keyed by column 1 of the bC4 row.
                                                                                                                For bC5 = 0 To vNumPozicIgrok15 - 1

                                                                                                                    ' R1Comb12 is overwritten again. The bC4 Select Case
                                                                                                                    ' has already chosen its branch, so its comparison
                                                                                                                    ' is not affected.
                                                                                                                    R1Comb12 = vPozicIgrok15(bC5, 0)
                                                                                                                    Select Case R1Comb12

                                                                                                                        ' Compared with column 1 of the current bC4 row,
                                                                                                                        ' which stays the same for the whole bC5 scan.
                                                                                                                        Case J5Comb12_12_1

                                                                                                                            ' Because the Case matched, column 0 of the bC5 row
                                                                                                                            ' equals J5Comb12_12_1 here.
                                                                                                                            J4Comb12_3_15_0 = vPozicIgrok15(bC5, 0)
                                                                                                                            J4Comb12_3_15_1 = vPozicIgrok15(bC5, 1)
                                                                                                                            J4Comb12_3_15_2 = vPozicIgrok15(bC5, 2)
                                                                                                                            ' Columns 6 and 7 of the bC5 row. The bC8 key must
                                                                                                                            ' equal one of them, and the other becomes the
                                                                                                                            ' partner checked in the final test.
                                                                                                                            J4Comb12_3_15_3 = vPozicIgrok15(bC5, 6)
                                                                                                                            J4Comb12_3_15_4 = vPozicIgrok15(bC5, 7)
                                                                                                                            ' Column 3 of the bC5 row. It must differ from
                                                                                                                            ' R2Comb12 and R1, and the bC6 row must carry the
                                                                                                                            ' same value in its own column 3.
                                                                                                                            R2Comb12_3_15 = vPozicIgrok15(bC5, 3)

                                                                                                                            ' The second card (column 3) of the bC5 row must
                                                                                                                            ' differ from the second card of the bC3 row and
                                                                                                                            ' from R1. This is the only place R1 from the
                                                                                                                            ' 31-table is used.
                                                                                                                            If R2Comb12_3_15 <> R2Comb12 And R2Comb12_3_15 <> R1 Then

                                                                                                                                ' Two constant True conditions. Every bC5 row that
                                                                                                                                ' passes the inequality test starts a full bC6 scan.
                                                                                                                                If True Then
                                                                                                                                    If True Then

                                                                                                                                        ' This scan goes back to rows keyed by the first ace
                                                                                                                                        ' J1, not by a card of the bC5 row. Its only link to
                                                                                                                                        ' bC5 is the column 3 test below.
                                                                                                                                        For bC6 = 0 To vNumPozicIgrok15 - 1

                                                                                                                                            ' R1Comb12 is overwritten with the bC6 key. The bC5
                                                                                                                                            ' level has already used its key for this row.
                                                                                                                                            R1Comb12 = vPozicIgrok15(bC6, 0)
                                                                                                                                            Select Case R1Comb12

                                                                                                                                                ' This is still the first ace of the current 31-row.
                                                                                                                                                ' So the bC6 rows are the same 15-table rows for
                                                                                                                                                ' every bC5 row under one 31-row.
                                                                                                                                                Case J1

                                                                                                                                                    J5Comb12_12_12_3_15 = vPozicIgrok15(bC6, 0)
                                                                                                                                                    ' Columns 1 and 2 of the bC6 row are the two values
                                                                                                                                                    ' the bC8 key may take. The vFlag5 step picks the
                                                                                                                                                    ' one that was not matched.
                                                                                                                                                    J5Comb12_12_3_15_1 = vPozicIgrok15(bC6, 1)
                                                                                                                                                    J5Comb12_12_3_15_2 = vPozicIgrok15(bC6, 2)
                                                                                                                                                    ' Columns 6 and 7 of the bC6 row. The vFlag7 step
                                                                                                                                                    ' looks for column 1 of the bC4 row among them.
                                                                                                                                                    J5Comb12_12_3_15_3 = vPozicIgrok15(bC6, 6)
                                                                                                                                                    J5Comb12_12_3_15_4 = vPozicIgrok15(bC6, 7)
                                                                                                                                                    ' Column 3 of the bC6 row. The test below requires
                                                                                                                                                    ' it to equal column 3 of the bC5 row.
                                                                                                                                                    J5Comb12_12_3_15_r = vPozicIgrok15(bC6, 3)

                                                                                                                                                    ' Constant True, so the column 3 equality below is
                                                                                                                                                    ' the only filter on a bC6 row beyond its key.
                                                                                                                                                    If True Then
                                                                                                                                                        ' Column 3 of the bC6 row must equal column 3 of the
                                                                                                                                                        ' bC5 row, the card that was already checked against
                                                                                                                                                        ' R2Comb12 and R1.
                                                                                                                                                        If J5Comb12_12_3_15_r = R2Comb12_3_15 Then

                                                                                                                                                            ' Two more constant True conditions. Every bC6 row
                                                                                                                                                            ' that passes the column 3 test starts a full bC8
                                                                                                                                                            ' scan.
                                                                                                                                                            If True Then
                                                                                                                                                                If True Then

                                                                                                                                                                    ' The innermost scan, run once for each bC6 row that
                                                                                                                                                                    ' survives. Under the opening paragraph's
                                                                                                                                                                    ' two-matches-per-level figure, this is the loop
                                                                                                                                                                    ' that makes up 64 of the 127 scans.
                                                                                                                                                                    For bC8 = 0 To vNumPozicIgrok24 - 1

                                                                                                                                                                        ' R1Comb12 is shared by every level of the search.
                                                                                                                                                                        ' Each Select Case reads it before any deeper loop
                                                                                                                                                                        ' overwrites it, and each level's flag tests run
                                                                                                                                                                        ' before that level's inner loop starts. At this
                                                                                                                                                                        ' point it holds the key of the bC8 row, and both
                                                                                                                                                                        ' vFlag5 and vFlag6 below test that key. If a test
                                                                                                                                                                        ' that reads R1Comb12 is moved after an inner loop,
                                                                                                                                                                        ' it will see a deeper row's key instead.
                                                                                                                                                                        R1Comb12 = vPozicIgrok24(bC8, 0)
                                                                                                                                                                        Select Case R1Comb12

                                                                                                                                                                            ' Rows are accepted when their key is either column
                                                                                                                                                                            ' 1 or column 2 of the bC6 row. Which one matched
                                                                                                                                                                            ' decides the partner in the vFlag5 step.
                                                                                                                                                                            Case J5Comb12_12_3_15_1, J5Comb12_12_3_15_2

                                                                                                                                                                                ' Columns 1, 4 and 5 of the bC8 row are the three
                                                                                                                                                                                ' cards of the first Advantage0 check. Unlike at the
                                                                                                                                                                                ' bC7 and bC4 levels, its track cards are not
                                                                                                                                                                                ' compared with anything.
                                                                                                                                                                                J6Comb12_12_1 = vPozicIgrok24(bC8, 1)
                                                                                                                                                                                J6Comb12_12_2 = vPozicIgrok24(bC8, 4)
                                                                                                                                                                                J6Comb12_12_3 = vPozicIgrok24(bC8, 5)
                                                                                                                                                                                J6Comb13_3 = vPozicIgrok24(bC8, 2)
                                                                                                                                                                                J6Comb13_4 = vPozicIgrok24(bC8, 3)
                                                                                                                                                                                J9Comb12_9 = vPozicIgrok24(bC8, 0)

                                                                                                                                                                                'Advantage0 only :
                                                                                                                                                                                If Not f2.fAdvantage_loss(J6Comb12_12_1) And Not f2.fAdvantage_loss(J6Comb12_12_2) And Not f2.fAdvantage_loss(J6Comb12_12_3) Then

                                                                                                                                                                                    ' At this point columns 1, 4 and 5 of the bC8 row
                                                                                                                                                                                    ' have passed. The three partner cards still have to
                                                                                                                                                                                    ' be found and checked.
                                                                                                                                                                                    vFlag5 = 0

                                                                                                                                                                                    ' The Case above means the key equals column 1 or
                                                                                                                                                                                    ' column 2 of the bC6 row, so vFlag5 always ends at
                                                                                                                                                                                    ' 1. J5Comb12_12_10_40 is the other of the two. If
                                                                                                                                                                                    ' both columns hold the same value, the partner
                                                                                                                                                                                    ' equals the key itself.
                                                                                                                                                                                    If vFlag5 = 0 Then
                                                                                                                                                                                        ' Example: bC6 columns 1 and 2 holding 6 and 10 with
                                                                                                                                                                                        ' a bC8 key of 6 give J5Comb12_12_10_40 = 10.
                                                                                                                                                                                        If (R1Comb12 = J5Comb12_12_3_15_1) Then
                                                                                                                                                                                            J5Comb12_12_10_40 = J5Comb12_12_3_15_2
                                                                                                                                                                                            vFlag5 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reached only when the key differs from column 1 of
                                                                                                                                                                                    ' the bC6 row.
                                                                                                                                                                                    If vFlag5 = 0 Then
                                                                                                                                                                                        If (R1Comb12 = J5Comb12_12_3_15_2) Then
                                                                                                                                                                                            ' With the same columns and a key of 10, the partner
                                                                                                                                                                                            ' is 6.
                                                                                                                                                                                            J5Comb12_12_10_40 = J5Comb12_12_3_15_1
                                                                                                                                                                                            vFlag5 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reset for each bC8 row, before the second partner
                                                                                                                                                                                    ' is worked out.
                                                                                                                                                                                    vFlag6 = 0

                                                                                                                                                                                    ' vFlag6 compares the bC8 row key with columns 6 and
                                                                                                                                                                                    ' 7 of the bC5 row. The bC8 key must therefore be
                                                                                                                                                                                    ' column 1 or 2 of the bC6 row, which the Case
                                                                                                                                                                                    ' ensures, and also column 6 or 7 of the bC5 row.
                                                                                                                                                                                    ' Otherwise vFlag6 stays 0 and the row is dropped.
                                                                                                                                                                                    ' J4Comb12_3_15_40 takes whichever of columns 6 and
                                                                                                                                                                                    ' 7 did not match.
                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                        ' Example: bC6 columns 1 and 2 holding 3 and 10, bC5
                                                                                                                                                                                        ' columns 6 and 7 holding 11 and 3, and a key of 3.
                                                                                                                                                                                        ' The first test fails (3 ≠ 11), and the second sets
                                                                                                                                                                                        ' the partner to 11.
                                                                                                                                                                                        If (R1Comb12 = J4Comb12_3_15_3) Then
                                                                                                                                                                                            J4Comb12_3_15_40 = J4Comb12_3_15_4
                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reached only when the key differs from column 6 of
                                                                                                                                                                                    ' the bC5 row.
                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                        If (R1Comb12 = J4Comb12_3_15_4) Then
                                                                                                                                                                                            ' If both columns 6 and 7 equal the key, the first
                                                                                                                                                                                            ' test has already fired and the partner is the
                                                                                                                                                                                            ' key's own value.
                                                                                                                                                                                            J4Comb12_3_15_40 = J4Comb12_3_15_3
                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reset for each bC8 row, although its result
                                                                                                                                                                                    ' repeats for every bC8 row under the same bC6 row.
                                                                                                                                                                                    vFlag7 = 0

                                                                                                                                                                                    ' vFlag7 depends only on the bC4 and bC6 rows, so it
                                                                                                                                                                                    ' comes out the same for every bC8 row under one bC6
                                                                                                                                                                                    ' row. Column 1 of the bC4 row must equal column 6
                                                                                                                                                                                    ' or 7 of the bC6 row. J5Comb12_12_3_15_40 takes the
                                                                                                                                                                                    ' column that did not match.
                                                                                                                                                                                    If vFlag7 = 0 Then
                                                                                                                                                                                        ' Example: bC4 column 1 = 7 with bC6 columns 6 and 7
                                                                                                                                                                                        ' holding 7 and 13 gives J5Comb12_12_3_15_40 = 13.
                                                                                                                                                                                        If (J5Comb12_12_1 = J5Comb12_12_3_15_3) Then
                                                                                                                                                                                            J5Comb12_12_3_15_40 = J5Comb12_12_3_15_4
                                                                                                                                                                                            vFlag7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reached only when bC4 column 1 differs from column
                                                                                                                                                                                    ' 6 of the bC6 row.
                                                                                                                                                                                    If vFlag7 = 0 Then
                                                                                                                                                                                        If (J5Comb12_12_1 = J5Comb12_12_3_15_4) Then
                                                                                                                                                                                            ' With bC6 columns 6 and 7 holding 13 and 7, the
                                                                                                                                                                                            ' partner is again 13.
                                                                                                                                                                                            J5Comb12_12_3_15_40 = J5Comb12_12_3_15_3
                                                                                                                                                                                            vFlag7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' A partner card exists only when its flag is 1. All
                                                                                                                                                                                    ' three are needed before the final check, because
                                                                                                                                                                                    ' each one is assigned only inside its own flag
                                                                                                                                                                                    ' branch.
                                                                                                                                                                                    If vFlag5 = 1 And vFlag6 = 1 And vFlag7 = 1 Then

                                                                                                                                                                                        'Advantage0 only :
                                                                                                                                                                                        If (Not f2.fAdvantage_loss(J5Comb12_12_10_40)) And (Not f2.fAdvantage_loss(J4Comb12_3_15_40)) And (Not f2.fAdvantage_loss(J5Comb12_12_3_15_40)) Then

                                                                                                                                                                                            ' The first chain in scan order wins. J1, the first
                                                                                                                                                                                            ' ace of the current 31-row, is stored, and Exit Sub
                                                                                                                                                                                            ' leaves every loop at once, so later rows at any
                                                                                                                                                                                            ' level are never examined.
                                                                                                                                                                                            vPozicIgrok = J1

                                                                                                                                                                                            ' This method only ever sets vFlag3 to 1 and never
                                                                                                                                                                                            ' clears it. When no chain is found, the value
                                                                                                                                                                                            ' vFlag3 had before the call is left as it was.
                                                                                                                                                                                            vFlag3 = 1

                                                                                                                                                                                            ' Apart from locals, the only fields this method
                                                                                                                                                                                            ' assigns are vPozicIgrok and vFlag3, and both are
                                                                                                                                                                                            ' set just before this return.
                                                                                                                                                                                            Exit Sub

                                                                                                                                                                                        End If

                                                                                                                                                                                    End If

                                                                                                                                                                                End If

                                                                                                                                                                            ' bC8 rows whose key is neither column 1 nor column
                                                                                                                                                                            ' 2 of the bC6 row are passed over without reading
                                                                                                                                                                            ' their other columns.
                                                                                                                                                                            Case Else

                                                                                                                                                                        End Select

                                                                                                                                                                    Next

                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                ' bC6 rows not keyed by J1 are skipped, so the bC8
                                                                                                                                                ' scan never starts for them.
                                                                                                                                                Case Else

                                                                                                                                            End Select

                                                                                                                                        Next

                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                            End If

                                                                                                                        ' bC5 rows not keyed by column 1 of the bC4 row are
                                                                                                                        ' skipped. Their columns 3, 6 and 7 are never read.
                                                                                                                        Case Else

                                                                                                                    End Select

                                                                                                                Next

                                                                                                            End If

                                                                                                        End If

                                                                                                    End If

                                                                                                ' bC4 rows with a key other than the bC7 key are
                                                                                                ' skipped, and no bC5 scan runs for them.
                                                                                                Case Else

                                                                                            End Select

                                                                                        Next

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        ' bC7 rows keyed by neither leftover ace are
                                                                        ' skipped, and no bC4 scan starts for them.
                                                                        Case Else

                                                                    End Select

                                                                Next

                                                            End If

                                                        End If

                                                    End If

                                                ' bC3 rows keyed by none of J3, J5 or J7 are skipped
                                                ' without any f2 call.
                                                Case Else

                                            End Select

                                        Next

                                    End If

                                    '(2)

                                End If

                            ' bC2 rows not keyed by J1 are skipped. When no bC2 row matches, this
                            ' 31-row yields nothing and the next 31-row is tried.
                            Case Else

                        End Select

                    Next

                End If

                '(1)

            Next

        ElseIf n = 1 Then 'Комбинация защиты 12, n=1 соответствует "противнику"

            ' This branch follows the player branch step for step, using the Protivnik tables. The
            ' only other difference is the predicate: fAdvantage_prize replaces
            ' fNotToLoseAdvantage in the first test, and fAdvantage_prize_4Z replaces
            ' fAdvantage_loss everywhere else. A change to one branch needs the same change at the
            ' matching step of the other.
            For bC1 = 0 To vNumPozicProtivnik31 - 1

                ' J1 keys the opponent's bC2 and bC6 rows and is the value written to vPozicIgrok
                ' on success. It stays fixed for this 31-row.
                J1 = vPozicProtivnik31(bC1, 0) '1-й туз на руках
                ' As in the player branch, J3 is tested first among the bC3 keys, so it wins ties
                ' with J5 or J7.
                J3 = vPozicProtivnik31(bC1, 1) '2-й туз на руках
                J5 = vPozicProtivnik31(bC1, 2) '3-й туз на руках
                J7 = vPozicProtivnik31(bC1, 3) '4-й туз на руках
                ' Column 4 of vPozicProtivnik31. Each opponent 31-row therefore needs at least
                ' five columns. R1 is compared only at the bC5 level.
                R1 = vPozicProtivnik31(bC1, 4) 'Карта, принадлежащая либо V11, либо V13

                ' Constant True, so the bC2 scan is reached for every opponent 31-row. Only a zero
                ' count for vPozicProtivnik24 leaves it empty.
                If True Then '(1)
                    ' The bound is read once per start of the loop. A count above the first
                    ' dimension of vPozicProtivnik24 makes the row read throw
                    ' IndexOutOfRangeException.
                    For bC2 = 0 To vNumPozicProtivnik24 - 1

                        ' The key of the opponent's bC2 row. The player branch reads the same
                        ' column of vPozicIgrok24.
                        R1Comb12 = vPozicProtivnik24(bC2, 0) 'Карта, принадлежащая V10
                        Select Case R1Comb12
                            ' Only opponent 24-rows keyed by the first ace of the current opponent
                            ' 31-row continue.
                            Case J1 'если R1Comb12=J1
                                ' Column 1 of the bC2 row. J2 must pass fAdvantage_prize below and
                                ' must also appear in column 1 or 2 of the bC3 row.
                                J2 = vPozicProtivnik24(bC2, 1)
                                ' J4 and J6, from columns 4 and 5, are used only in the
                                ' fAdvantage_prize test below.
                                J4 = vPozicProtivnik24(bC2, 4)
                                J6 = vPozicProtivnik24(bC2, 5)
                                ' R3 is the second argument of each fAdvantage_prize call, with
                                ' the same -1 and 0 after it as in the player branch's first test.
                                R3 = vPozicProtivnik24(bC2, 2) 'Карта, принадлежащая любой из дорожек
                                ' R2 enters only the inequality checks at the bC3 and bC7 levels,
                                ' as in the player branch.
                                R2 = vPozicProtivnik24(bC2, 3) 'Карта, принадлежащая любой из дорожек
                                ' Because the Case matched, this copy equals J1.
                                V10Comb12 = vPozicProtivnik24(bC2, 0) 'Карта, принадлежащая V10
                                ' The player branch requires fNotToLoseAdvantage to be True. Here
                                ' each of J2, J4 and J6 must instead make fAdvantage_prize return
                                ' False.
                                If (Not f2.fAdvantage_prize(J2, R3, -1, 0)) And (Not f2.fAdvantage_prize(J4, R3, -1, 0)) And (Not f2.fAdvantage_prize(J6, R3, -1, 0)) Then
                                    '(1)

                                    If True Then '(2)
                                        ' A full scan of the opponent 15-table for each bC2 row
                                        ' that passes the fAdvantage_prize test.
                                        For bC3 = 0 To vNumPozicProtivnik15 - 1

                                            ' Overwriting R1Comb12 here does not affect the bC2
                                            ' Select Case, which has already picked its branch.
                                            R1Comb12 = vPozicProtivnik15(bC3, 0)
                                            Select Case R1Comb12
                                                ' The row is taken if its key equals any of the
                                                ' three listed aces of the opponent 31-row.
                                                Case J3, J5, J7 '1-я карта на картах V8, V9, V5 или V6 (2-й/3-й/4-й туз на руках)

                                                    ' This copy equals R1Comb12, one of J3, J5 or J7.
                                                    V8V9V5V6 = vPozicProtivnik15(bC3, 0)

                                                    ' Columns 1 and 2 of the opponent bC3 row are the
                                                    ' pair searched for J2 in the vFlag2 step.
                                                    J4Comb12_1_15 = vPozicProtivnik15(bC3, 1)
                                                    J4Comb12_2_15 = vPozicProtivnik15(bC3, 2)
                                                    ' Columns 6 and 7 are used only in the two
                                                    ' fAdvantage_prize_4Z calls of the condition below.
                                                    ' Each of those calls takes a single card.
                                                    J7Comb12_1_15 = vPozicProtivnik15(bC3, 6)
                                                    J7Comb12_2_15 = vPozicProtivnik15(bC3, 7)

                                                    ' Column 3 of the opponent bC3 row. It is compared
                                                    ' with R3 and R2 below, and column 3 of the bC5 row
                                                    ' must differ from it.
                                                    R2Comb12 = vPozicProtivnik15(bC3, 3) 'Вторая карта, принадлежащая V8/V9/V5/V6
                                                    ' Same rule as in the player branch: column 3 must
                                                    ' differ from R3 and R2, and columns 6 and 7 must
                                                    ' pass, here tested with fAdvantage_prize_4Z.
                                                    If (R2Comb12 <> R3) And (R2Comb12 <> R2) And (Not f2.fAdvantage_prize_4Z(J7Comb12_1_15)) And (Not f2.fAdvantage_prize_4Z(J7Comb12_2_15)) Then

                                                        ' Reset for each opponent bC3 row before the
                                                        ' leftover pair is worked out.
                                                        vFlag1 = 0

                                                        ' The Case match means one of these tests always
                                                        ' fires. The two aces not matched become
                                                        ' J4Comb12_3_15 and J7Comb12_3_15, exactly as in the
                                                        ' player branch.
                                                        If vFlag1 = 0 Then
                                                            ' Example: aces 4, 9, 1 for J3, J5, J7 and a key of
                                                            ' 4 give leftovers 9 and 1.
                                                            If (R1Comb12 = J3) Then
                                                                J4Comb12_3_15 = J5
                                                                J7Comb12_3_15 = J7
                                                                ' Once set, the flag stops the J5 and J7 tests, so
                                                                ' the earliest matching ace decides the pair.
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If (vFlag1 = 0) Then
                                                            ' Reached only when the key differs from J3. With
                                                            ' aces 4, 9, 1 and a key of 9, the leftovers are 4
                                                            ' and 1.
                                                            If (R1Comb12 = J5) Then
                                                                J4Comb12_3_15 = J3
                                                                J7Comb12_3_15 = J7
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If vFlag1 = 0 Then
                                                            ' With aces 4, 9, 1 and a key of 1, the leftovers
                                                            ' are 4 and 9.
                                                            If (R1Comb12 = J7) Then
                                                                J4Comb12_3_15 = J3
                                                                J7Comb12_3_15 = J5
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        ' Reset for each opponent bC3 row. J7Comb12_4_15 is
                                                        ' read only after vFlag2 has become 1 in the same
                                                        ' row.
                                                        vFlag2 = 0

                                                        ' J2 must equal column 1 or 2 of the row. The other
                                                        ' column becomes J7Comb12_4_15, and if neither
                                                        ' matches the row is skipped.
                                                        If vFlag2 = 0 Then
                                                            ' Example: J2 = 6 with columns 1 and 2 holding 6 and
                                                            ' 12 gives a partner of 12.
                                                            If (J2 = J4Comb12_1_15) Then
                                                                J7Comb12_4_15 = J4Comb12_2_15
                                                                vFlag2 = 1
                                                            End If
                                                        End If

                                                        If vFlag2 = 0 Then
                                                            ' Reached only when column 1 differs from J2.
                                                            ' Columns 1 and 2 holding 12 and 6 also give a
                                                            ' partner of 12.
                                                            If (J2 = J4Comb12_2_15) Then
                                                                J7Comb12_4_15 = J4Comb12_1_15
                                                                vFlag2 = 1
                                                            End If
                                                        End If

                                                        ' Rows in which J2 appears in neither column stop
                                                        ' here, before any further fAdvantage_prize_4Z call.
                                                        If (vFlag1 = 1) And (vFlag2 = 1) Then

                                                            ' The column that did not match J2 must make
                                                            ' fAdvantage_prize_4Z return False before the bC7
                                                            ' scan starts.
                                                            If Not f2.fAdvantage_prize_4Z(J7Comb12_4_15) Then 'Advantage4 or loss only

                                                                ' A full rescan of vPozicProtivnik24 for each
                                                                ' opponent bC3 row that gets this far.
                                                                For bC7 = 0 To vNumPozicProtivnik24 - 1
                                                                    ' R1Comb12 now holds the bC7 key. The bC3 level
                                                                    ' reads its own next key at the top of its next
                                                                    ' pass.
                                                                    R1Comb12 = vPozicProtivnik24(bC7, 0)
                                                                    Select Case R1Comb12
                                                                        ' Only rows keyed by one of the two leftover aces of
                                                                        ' the bC3 step are taken.
                                                                        Case J4Comb12_3_15, J7Comb12_3_15
                                                                            ' Columns 1, 4 and 5 feed the three
                                                                            ' fAdvantage_prize_4Z calls. Column 1 is also kept
                                                                            ' for the match against the bC4 row.
                                                                            J4Comb12_12_1 = vPozicProtivnik24(bC7, 1)
                                                                            J4Comb12_12_2 = vPozicProtivnik24(bC7, 4)
                                                                            J4Comb12_12_3 = vPozicProtivnik24(bC7, 5)
                                                                            ' Track cards. They must avoid R3 and R2 here and
                                                                            ' must reappear as the bC4 row's track cards.
                                                                            J4Comb13_3 = vPozicProtivnik24(bC7, 2)
                                                                            J4Comb13_4 = vPozicProtivnik24(bC7, 3)
                                                                            ' The bC7 key. It becomes the only Case value of the
                                                                            ' bC4 scan.
                                                                            J7Comb12_7 = vPozicProtivnik24(bC7, 0)
                                                                            ' And and Or do not short-circuit here either, so
                                                                            ' every fAdvantage_prize_4Z call in the condition
                                                                            ' runs.
                                                                            If (Not ((J4Comb13_3 = R3) Or (J4Comb13_4 = R3) Or (J4Comb13_3 = R2) Or (J4Comb13_4 = R2)) And Not f2.fAdvantage_prize_4Z(J4Comb12_12_1) And Not f2.fAdvantage_prize_4Z(J4Comb12_12_2) And Not f2.fAdvantage_prize_4Z(J4Comb12_12_3)) Then 'Advantage4 or loss only

                                                                                ' Reset for each opponent bC7 row that passes the
                                                                                ' condition above.
                                                                                vFlag4 = 0

                                                                                If vFlag4 = 0 Then
                                                                                    ' Example: leftovers 9 and 1 with a key of 9 give
                                                                                    ' J4Comb12_7 = 1.
                                                                                    If R1Comb12 = J4Comb12_3_15 Then
                                                                                        J4Comb12_7 = J7Comb12_3_15
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If

                                                                                If vFlag4 = 0 Then
                                                                                    ' Reached only when the key differs from
                                                                                    ' J4Comb12_3_15. With a key of 1, the partner is 9.
                                                                                    If (R1Comb12 = J7Comb12_3_15) Then
                                                                                        J4Comb12_7 = J4Comb12_3_15
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If

                                                                                ' The partner ace is set by this point, so the
                                                                                ' fAdvantage_prize_4Z test on the next line is the
                                                                                ' step that can reject the row.
                                                                                If (vFlag4 = 1) Then

                                                                                    ' The ace not used as the bC7 key must make
                                                                                    ' fAdvantage_prize_4Z return False before the bC4
                                                                                    ' scan starts.
                                                                                    If Not f2.fAdvantage_prize_4Z(J4Comb12_7) Then
                                                                                        ' A full rescan of the opponent 24-table for each
                                                                                        ' accepted bC7 row.
                                                                                        For bC4 = 0 To vNumPozicProtivnik24 - 1

                                                                                            ' The bC4 scan reuses the key of the accepted bC7
                                                                                            ' row, so that row is a candidate again here too.
                                                                                            R1Comb12 = vPozicProtivnik24(bC4, 0)
                                                                                            Select Case R1Comb12

                                                                                                ' J7Comb12_7 is not assigned inside this scan, so
                                                                                                ' every bC4 row is compared with the same key.
                                                                                                Case J7Comb12_7

                                                                                                    ' Column 1 of the opponent bC4 row keys the bC5 scan
                                                                                                    ' and is looked for in columns 6 and 7 of the bC6
                                                                                                    ' row.
                                                                                                    J5Comb12_12_1 = vPozicProtivnik24(bC4, 1)
                                                                                                    ' Columns 4 and 5 must hold the bC7 row's column 1.
                                                                                                    ' These cards get no fAdvantage_prize_4Z check.
                                                                                                    J5Comb12_12_2 = vPozicProtivnik24(bC4, 4)
                                                                                                    J5Comb12_12_3 = vPozicProtivnik24(bC4, 5)
                                                                                                    ' Track cards of the bC4 row. They are compared only
                                                                                                    ' with those of the bC7 row.
                                                                                                    J5Comb13_3 = vPozicProtivnik24(bC4, 2)
                                                                                                    J5Comb13_4 = vPozicProtivnik24(bC4, 3)
                                                                                                    ' Because the Case matched, this copy equals
                                                                                                    ' J7Comb12_7.
                                                                                                    J8Comb12_8 = vPozicProtivnik24(bC4, 0)

                                                                                                    ' And binds tighter than Or. The track-card pair
                                                                                                    ' must match the bC7 row's pair in either order.
                                                                                                    If J5Comb13_3 = J4Comb13_3 And J5Comb13_4 = J4Comb13_4 Or J5Comb13_4 = J4Comb13_3 And J5Comb13_3 = J4Comb13_4 Then
                                                                                                        ' Column 1 of the bC7 row must reappear as column 4
                                                                                                        ' or 5 of the bC4 row. Otherwise the bC5 scan is
                                                                                                        ' skipped for this row.
                                                                                                        If J4Comb12_12_1 = J5Comb12_12_2 Or J4Comb12_12_1 = J5Comb12_12_3 Then

                                                                                                            ' Constant True, so every bC4 row that passes both
                                                                                                            ' tests starts its own bC5 scan.
                                                                                                            If True Then

                                                                                                                ' A full scan of vPozicProtivnik15 for each
                                                                                                                ' surviving bC4 row.
                                                                                                                For bC5 = 0 To vNumPozicProtivnik15 - 1

                                                                                                                    R1Comb12 = vPozicProtivnik15(bC5, 0)
                                                                                                                    Select Case R1Comb12

                                                                                                                        ' Compared with column 1 of the current opponent bC4
                                                                                                                        ' row.
                                                                                                                        Case J5Comb12_12_1

                                                                                                                            ' Because the Case matched, column 0 equals
                                                                                                                            ' J5Comb12_12_1 here.
                                                                                                                            J4Comb12_3_15_0 = vPozicProtivnik15(bC5, 0)
                                                                                                                            J4Comb12_3_15_1 = vPozicProtivnik15(bC5, 1)
                                                                                                                            J4Comb12_3_15_2 = vPozicProtivnik15(bC5, 2)
                                                                                                                            ' Columns 6 and 7 of the bC5 row. The bC8 key must
                                                                                                                            ' equal one of them.
                                                                                                                            J4Comb12_3_15_3 = vPozicProtivnik15(bC5, 6)
                                                                                                                            J4Comb12_3_15_4 = vPozicProtivnik15(bC5, 7)
                                                                                                                            ' Column 3 of the bC5 row. It must differ from
                                                                                                                            ' R2Comb12 and R1, and the bC6 row's column 3 must
                                                                                                                            ' equal it.
                                                                                                                            R2Comb12_3_15 = vPozicProtivnik15(bC5, 3)

                                                                                                                            ' R1 from the 31-table is used only in this test, as
                                                                                                                            ' in the player branch.
                                                                                                                            If R2Comb12_3_15 <> R2Comb12 And R2Comb12_3_15 <> R1 Then

                                                                                                                                ' Two constant True conditions. Each bC5 row that
                                                                                                                                ' passes the inequality test starts a full bC6 scan.
                                                                                                                                If True Then
                                                                                                                                    If True Then

                                                                                                                                        ' The scan returns to rows keyed by J1. The only
                                                                                                                                        ' link to bC5 is the column 3 equality below.
                                                                                                                                        For bC6 = 0 To vNumPozicProtivnik15 - 1

                                                                                                                                            ' R1Comb12 now holds the bC6 key. The bC5 level has
                                                                                                                                            ' finished using its own key.
                                                                                                                                            R1Comb12 = vPozicProtivnik15(bC6, 0)
                                                                                                                                            Select Case R1Comb12

                                                                                                                                                ' Still the first ace of the current opponent
                                                                                                                                                ' 31-row. No deeper level assigns J1.
                                                                                                                                                Case J1

                                                                                                                                                    J5Comb12_12_12_3_15 = vPozicProtivnik15(bC6, 0)
                                                                                                                                                    ' Columns 1 and 2 of the opponent bC6 row are the
                                                                                                                                                    ' only keys the bC8 scan accepts.
                                                                                                                                                    J5Comb12_12_3_15_1 = vPozicProtivnik15(bC6, 1)
                                                                                                                                                    J5Comb12_12_3_15_2 = vPozicProtivnik15(bC6, 2)
                                                                                                                                                    ' Columns 6 and 7 of the bC6 row. The vFlag7 step
                                                                                                                                                    ' compares them with column 1 of the bC4 row.
                                                                                                                                                    J5Comb12_12_3_15_3 = vPozicProtivnik15(bC6, 6)
                                                                                                                                                    J5Comb12_12_3_15_4 = vPozicProtivnik15(bC6, 7)
                                                                                                                                                    ' Column 3 of the bC6 row. It must equal the bC5
                                                                                                                                                    ' column 3, so it also differs from R2Comb12 and R1.
                                                                                                                                                    J5Comb12_12_3_15_r = vPozicProtivnik15(bC6, 3)

                                                                                                                                                    ' Constant True. The column 3 equality on the next
                                                                                                                                                    ' line is the only filter beyond the J1 key.
                                                                                                                                                    If True Then
                                                                                                                                                        ' A bC6 row whose column 3 differs from that of the
                                                                                                                                                        ' bC5 row is dropped before the bC8 scan.
                                                                                                                                                        If J5Comb12_12_3_15_r = R2Comb12_3_15 Then

                                                                                                                                                            ' Two constant True conditions. Every bC6 row that
                                                                                                                                                            ' passes the column 3 test starts the innermost
                                                                                                                                                            ' scan.
                                                                                                                                                            If True Then
                                                                                                                                                                If True Then

                                                                                                                                                                    ' The innermost scan of the opponent search. It
                                                                                                                                                                    ' reads vPozicProtivnik24 once for each surviving
                                                                                                                                                                    ' bC6 row.
                                                                                                                                                                    For bC8 = 0 To vNumPozicProtivnik24 - 1

                                                                                                                                                                        ' The same R1Comb12 rule applies: both vFlag5 and
                                                                                                                                                                        ' vFlag6 below read the key of this bC8 row, so they
                                                                                                                                                                        ' must stay ahead of any inner loop.
                                                                                                                                                                        R1Comb12 = vPozicProtivnik24(bC8, 0)
                                                                                                                                                                        Select Case R1Comb12

                                                                                                                                                                            ' The bC8 key must equal column 1 or column 2 of the
                                                                                                                                                                            ' current opponent bC6 row.
                                                                                                                                                                            Case J5Comb12_12_3_15_1, J5Comb12_12_3_15_2

                                                                                                                                                                                ' Columns 1, 4 and 5 of the bC8 row are the cards of
                                                                                                                                                                                ' the first Advantage0 check in this branch.
                                                                                                                                                                                J6Comb12_12_1 = vPozicProtivnik24(bC8, 1)
                                                                                                                                                                                J6Comb12_12_2 = vPozicProtivnik24(bC8, 4)
                                                                                                                                                                                J6Comb12_12_3 = vPozicProtivnik24(bC8, 5)
                                                                                                                                                                                J6Comb13_3 = vPozicProtivnik24(bC8, 2)
                                                                                                                                                                                J6Comb13_4 = vPozicProtivnik24(bC8, 3)
                                                                                                                                                                                J9Comb12_9 = vPozicProtivnik24(bC8, 0)

                                                                                                                                                                                'Advantage0 only :
                                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(J6Comb12_12_1) And Not f2.fAdvantage_prize_4Z(J6Comb12_12_2) And Not f2.fAdvantage_prize_4Z(J6Comb12_12_3) Then

                                                                                                                                                                                    ' Reset for each opponent bC8 row that passes the
                                                                                                                                                                                    ' first Advantage0 check.
                                                                                                                                                                                    vFlag5 = 0

                                                                                                                                                                                    If vFlag5 = 0 Then
                                                                                                                                                                                        ' Example: bC6 columns 1 and 2 holding 2 and 14 with
                                                                                                                                                                                        ' a key of 2 give J5Comb12_12_10_40 = 14.
                                                                                                                                                                                        If (R1Comb12 = J5Comb12_12_3_15_1) Then
                                                                                                                                                                                            J5Comb12_12_10_40 = J5Comb12_12_3_15_2
                                                                                                                                                                                            vFlag5 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    If vFlag5 = 0 Then
                                                                                                                                                                                        ' Reached only when the key differs from bC6 column
                                                                                                                                                                                        ' 1. With a key of 14, the partner is 2.
                                                                                                                                                                                        If (R1Comb12 = J5Comb12_12_3_15_2) Then
                                                                                                                                                                                            J5Comb12_12_10_40 = J5Comb12_12_3_15_1
                                                                                                                                                                                            vFlag5 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reset for each opponent bC8 row, before the bC5
                                                                                                                                                                                    ' columns 6 and 7 are compared with the key.
                                                                                                                                                                                    vFlag6 = 0

                                                                                                                                                                                    ' The bC8 key must also be column 6 or 7 of the bC5
                                                                                                                                                                                    ' row, or the row is dropped.
                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                        ' Example: bC5 columns 6 and 7 holding 2 and 5 with
                                                                                                                                                                                        ' a key of 2 give J4Comb12_3_15_40 = 5.
                                                                                                                                                                                        If (R1Comb12 = J4Comb12_3_15_3) Then
                                                                                                                                                                                            J4Comb12_3_15_40 = J4Comb12_3_15_4
                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    If vFlag6 = 0 Then
                                                                                                                                                                                        ' Reached only when the key differs from bC5 column
                                                                                                                                                                                        ' 6. With a key of 5, the partner is 2.
                                                                                                                                                                                        If (R1Comb12 = J4Comb12_3_15_4) Then
                                                                                                                                                                                            J4Comb12_3_15_40 = J4Comb12_3_15_3
                                                                                                                                                                                            vFlag6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' Reset for each bC8 row. The outcome depends only
                                                                                                                                                                                    ' on the bC4 and bC6 rows.
                                                                                                                                                                                    vFlag7 = 0

                                                                                                                                                                                    ' This result depends only on the bC4 and bC6 rows,
                                                                                                                                                                                    ' so it is the same for every bC8 row under one bC6
                                                                                                                                                                                    ' row.
                                                                                                                                                                                    If vFlag7 = 0 Then
                                                                                                                                                                                        ' Example: bC4 column 1 = 8 with bC6 columns 6 and 7
                                                                                                                                                                                        ' holding 8 and 15 gives J5Comb12_12_3_15_40 = 15.
                                                                                                                                                                                        If (J5Comb12_12_1 = J5Comb12_12_3_15_3) Then
                                                                                                                                                                                            J5Comb12_12_3_15_40 = J5Comb12_12_3_15_4
                                                                                                                                                                                            vFlag7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    If vFlag7 = 0 Then
                                                                                                                                                                                        ' Reached only when bC4 column 1 differs from bC6
                                                                                                                                                                                        ' column 6. Columns 6 and 7 holding 15 and 8 also
                                                                                                                                                                                        ' give 15.
                                                                                                                                                                                        If (J5Comb12_12_1 = J5Comb12_12_3_15_4) Then
                                                                                                                                                                                            J5Comb12_12_3_15_40 = J5Comb12_12_3_15_3
                                                                                                                                                                                            vFlag7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' All three partner cards must have been set in this
                                                                                                                                                                                    ' same pass before they reach the final
                                                                                                                                                                                    ' fAdvantage_prize_4Z check.
                                                                                                                                                                                    If vFlag5 = 1 And vFlag6 = 1 And vFlag7 = 1 Then

                                                                                                                                                                                        'Advantage0 only :
                                                                                                                                                                                        If (Not f2.fAdvantage_prize_4Z(J5Comb12_12_10_40)) And (Not f2.fAdvantage_prize_4Z(J4Comb12_3_15_40)) And (Not f2.fAdvantage_prize_4Z(J5Comb12_12_3_15_40)) Then

                                                                                                                                                                                            ' The opponent branch also writes its result into
                                                                                                                                                                                            ' vPozicIgrok, the same field the player branch
                                                                                                                                                                                            ' uses. It then sets vFlag3 and returns at once, so
                                                                                                                                                                                            ' the first chain in scan order wins.
                                                                                                                                                                                            vPozicIgrok = J1

                                                                                                                                                                                            ' The same class field the player branch sets. A
                                                                                                                                                                                            ' caller cannot tell from vFlag3 alone which branch
                                                                                                                                                                                            ' found the chain.
                                                                                                                                                                                            vFlag3 = 1

                                                                                                                                                                                            ' Leaves all eight opponent loops at once. No later
                                                                                                                                                                                            ' opponent row at any level is examined in this
                                                                                                                                                                                            ' call.
                                                                                                                                                                                            Exit Sub

                                                                                                                                                                                        End If

                                                                                                                                                                                    End If

                                                                                                                                                                                End If

                                                                                                                                                                            ' Opponent bC8 rows keyed by neither column 1 nor
                                                                                                                                                                            ' column 2 of the bC6 row are passed over.
                                                                                                                                                                            Case Else

                                                                                                                                                                        End Select

                                                                                                                                                                    Next

                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                ' Opponent bC6 rows not keyed by J1 are skipped, so
                                                                                                                                                ' no bC8 scan starts for them.
                                                                                                                                                Case Else

                                                                                                                                            End Select

                                                                                                                                        Next

                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                            End If

                                                                                                                        ' Opponent bC5 rows not keyed by the bC4 column 1
                                                                                                                        ' are skipped.
                                                                                                                        Case Else

                                                                                                                    End Select

                                                                                                                Next

                                                                                                            End If

                                                                                                        End If

                                                                                                    End If

                                                                                                ' Opponent bC4 rows with a key other than the bC7
                                                                                                ' key are skipped.
                                                                                                Case Else

                                                                                            End Select

                                                                                        Next

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        ' Opponent bC7 rows keyed by neither leftover ace
                                                                        ' are skipped.
                                                                        Case Else

                                                                    End Select

                                                                Next

                                                            End If

                                                        End If

                                                    End If

                                                ' Opponent bC3 rows keyed by none of J3, J5 or J7
                                                ' are skipped without any f2 call.
                                                Case Else

                                            End Select

                                        Next

                                    End If

                                    '(2)

                                End If

                            ' Opponent bC2 rows not keyed by J1 are skipped. When none match, the
                            ' next opponent 31-row is tried. If no row at any level completes the
                            ' chain, the method ends without writing vPozicIgrok or vFlag3.
                            Case Else

                        End Select

                    Next

                End If

                '(1)

            Next

        End If

    End Sub

End Class

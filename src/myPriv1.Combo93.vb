Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the position tables for one fixed chain of linked rows. The chain is a 20 row, a 13
    ''' row, a 27 row, a 15 row, two 24 rows sharing column 0, a second 15 row and a third 24 row.
    ''' With n = 2 it reads the vPozicIgrok tables and drops any position for which
    ''' f2.fAdvantage_loss is True. With n = 1 it reads the vPozicProtivnik tables and uses
    ''' f2.fAdvantage_prize_4Z in its place. Any other n returns at once with nothing changed. The
    ''' first full chain found in table order wins: column 0 of its first 24 row goes into
    ''' vPozicIgrok, vFlag3 becomes 1, and the routine returns. When no chain exists, neither field
    ''' is touched.
    ''' </summary>
    Private Sub fCombo93(ByVal n As Integer)
        'пара и бубновое дерби от валета
        If n = 2 Then
            ' These working variables are declared outside the loops, so they keep their values
            ' from earlier rows. Each one is read only after the found flag of its own step shows
            ' it was written for the current row. No value from a rejected row can reach a later
            ' test.
            Dim rest1, left1, other27, other15, otherLeft, other15b As Integer
            ' rest1 to rest3 hold the three 13-row columns left over once the link to the 20 row
            ' is found, and left1 and left2 hold the two of those not used as the 27 row's key.
            ' other27, other15, otherLeft and other15b each hold the partner column that did not
            ' serve as a key and so still has to pass fAdvantage_loss. All of them are declared at
            ' branch level, not in a loop body. A value written while one 20 row is searched is
            ' therefore still there while the next 20 row is processed, until that row's own step
            ' overwrites it.
            Dim rest2, left2, rest3 As Integer
            ' Every table is scanned from row 0 to its count minus 1. A count of 0 skips the step,
            ' and the search ends with no result. A count must not exceed the rows of its array.
            ' Reads reach column 5 here and in the 24 table, column 9 in the 13 table, column 7 in
            ' the 15 table and column 4 in the 27 table. A narrower array throws
            ' IndexOutOfRangeException.
            For i20 As Integer = 0 To vNumPozicIgrok20 - 1
                ' Every loop-body Dim in this routine either gets a value at once or, for the
                ' found flags, is set to 0 before its checks. In VB a Dim without an initializer
                ' inside a loop keeps its value from the previous pass instead of starting again
                ' at 0. The immediate assignments here, and the explicit resets further in, keep
                ' one row's data out of the next row's tests. Removing any of those resets would
                ' let a stale value decide a later row.
                Dim p20c0, p20c1, p20c3, p20c4, p20c5 As Integer
                ' Column 0 of the 20 row is the value sent through f2 twice: it is the first
                ' argument to fPosRoundPos and the only argument to fAdvantage_loss.
                p20c0 = vPozicIgrok20(i20, 0)
                ' Column 1 of the 20 row is the second argument to fPosRoundPos. It is then the
                ' link value looked for among columns 0, 3, 4 and 5 of every 13 row.
                p20c1 = vPozicIgrok20(i20, 1)
                p20c3 = vPozicIgrok20(i20, 3)
                p20c4 = vPozicIgrok20(i20, 4)
                p20c5 = vPozicIgrok20(i20, 5)
                ' The 20 row must pass fPosRoundPos on its columns 0 and 1, and its column 0 must
                ' not be flagged. VB And does not short-circuit, so both calls run for every row
                ' even when the first one already fails. The same holds for every multi-call
                ' condition below, so switching to AndAlso changes which calls are made.
                If f2.fPosRoundPos(p20c0, p20c1) And Not f2.fAdvantage_loss(p20c0) Then
                    ' The 13 table is scanned again from row 0 for each 20 row that passes, so one
                    ' 13 row can be tried against many 20 rows. Results are tried in 20-row order
                    ' first and 13-row order second, and the first combination that completes the
                    ' whole chain is the one reported. Example: if 20 rows 0 and 3 both pass,
                    ' every chain built on row 0 is tried before any chain built on row 3.
                    For i13 As Integer = 0 To vNumPozicIgrok13 - 1
                        ' cur is declared in the 13-loop body, so it is in scope for every deeper
                        ' loop. At the start of each 13 pass the next line overwrites it at once,
                        ' so no key left behind by a deeper 27, 15 or 24 loop reaches the Select
                        ' Case below.
                        Dim cur, p13c3, p13c4, p13c5 As Integer
                        cur = vPozicIgrok13(i13, 0)
                        p13c3 = vPozicIgrok13(i13, 3)
                        p13c4 = vPozicIgrok13(i13, 4)
                        p13c5 = vPozicIgrok13(i13, 5)
                        ' The 13 row joins the 20 row when p20c1 appears in any of its columns 0,
                        ' 3, 4 or 5. The other three of those four columns become the leftovers
                        ' carried into the 27 step.
                        Select Case p20c1
                            ' A Case with a list compares p20c1 with each listed value in turn and
                            ' enters on the first one that is equal. A 13 row where none of the
                            ' four equals p20c1 finds no Case Else, does nothing, and the loop
                            ' moves on. Example: p20c1 = 9 with columns 0, 3, 4, 5 = 7, 9, 11, 12
                            ' enters; 7, 8, 11, 12 does not.
                            Case cur, p13c3, p13c4, p13c5
                                Dim r13c0, r13c3 As Integer
                                r13c0 = vPozicIgrok13(i13, 0)
                                r13c3 = vPozicIgrok13(i13, 3)
                                Dim r13c4, r13c5 As Integer
                                r13c4 = vPozicIgrok13(i13, 4)
                                r13c5 = vPozicIgrok13(i13, 5)
                                ' Columns 8 and 9 are read and passed to fAdvantage_loss only for
                                ' 13 rows that already hold the link, so rows without the link
                                ' cost no f2 calls at this step.
                                Dim r13c8, r13c9 As Integer
                                r13c8 = vPozicIgrok13(i13, 8)
                                r13c9 = vPozicIgrok13(i13, 9)
                                ' Columns 8 and 9 of the matched 13 row must both pass before its
                                ' leftovers are used.
                                If Not f2.fAdvantage_loss(r13c8) And Not f2.fAdvantage_loss(r13c9) Then
                                    ' found13 lets only the first column that holds the link
                                    ' decide the leftovers. Without it, a 13 row with p20c1 in two
                                    ' of its columns would have rest1 to rest3 written twice, and
                                    ' the later branch would win.
                                    Dim found13 As Integer
                                    ' This reset is required. found13 is a loop-body Dim, so
                                    ' without it the variable would still be 1 from the previous
                                    ' matching 13 row. Every branch below would then be skipped,
                                    ' and rest1 to rest3 would keep that earlier row's leftovers
                                    ' while the 27 scan ran for the current row.
                                    found13 = 0
                                    ' The Case above already required p20c1 to equal one of the
                                    ' four columns, so one of these four branches always hits. The
                                    ' checks run in the order column 0, 3, 4, 5, and the first
                                    ' match wins. Example: with columns 0, 3, 4, 5 = 7, 9, 11, 12
                                    ' and p20c1 = 9, this gives rest1 = 7, rest2 = 11, rest3 = 12.
                                    ' If p20c1 sits in both column 0 and column 4, the column 0
                                    ' branch is taken and the copy in column 4 stays among the
                                    ' leftovers.
                                    If found13 = 0 Then
                                        ' When column 0 holds the link, the leftovers are columns
                                        ' 3, 4 and 5 in that order. Example: columns 0, 3, 4, 5 =
                                        ' 9, 2, 6, 14 with p20c1 = 9 give rest1 = 2, rest2 = 6 and
                                        ' rest3 = 14.
                                        If p20c1 = cur Then
                                            rest1 = p13c3
                                            rest2 = p13c4
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' When column 3 holds the link, column 0 moves into rest1
                                        ' and columns 4 and 5 fill rest2 and rest3. In all four
                                        ' branches the leftovers keep their left-to-right column
                                        ' order, so rest1 always comes from the lowest remaining
                                        ' column.
                                        If p20c1 = p13c3 Then
                                            rest1 = cur
                                            rest2 = p13c4
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' This branch is reached only when neither column 0 nor
                                        ' column 3 equals p20c1. Example: columns 0, 3, 4, 5 = 1,
                                        ' 2, 5, 8 with p20c1 = 5 give rest1 = 1, rest2 = 2 and
                                        ' rest3 = 8.
                                        If p20c1 = p13c4 Then
                                            rest1 = cur
                                            rest2 = p13c3
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' Column 5 is the last candidate. It is reached only when
                                        ' columns 0, 3 and 4 all differ from p20c1, and the
                                        ' leftovers are then columns 0, 3 and 4.
                                        If p20c1 = p13c5 Then
                                            rest1 = cur
                                            rest2 = p13c3
                                            rest3 = p13c4
                                            found13 = 1
                                        End If
                                    End If
                                    ' Only a 13 row that passed the column 8 and 9 checks and set
                                    ' found13 reaches the 27 scan. The rest1 to rest3 values seen
                                    ' inside that scan therefore always come from the current 13
                                    ' row.
                                    If found13 = 1 Then
                                        ' The 27 row must have one of the three leftovers in
                                        ' column 0. The two leftovers it did not use become left1
                                        ' and left2, in their original order. Example: leftovers
                                        ' 7, 11, 12 and a 27 row keyed 11 give left1 = 7 and left2
                                        ' = 12.
                                        For i27 As Integer = 0 To vNumPozicIgrok27 - 1
                                            ' cur is reused at every level for the key of the row
                                            ' now being scanned. In each loop body, every read of
                                            ' cur comes before the inner loop that overwrites it.
                                            ' A read moved below an inner loop would see that
                                            ' loop's last key instead.
                                            cur = vPozicIgrok27(i27, 0)
                                            ' The three comparisons contain no calls, so Or
                                            ' evaluating all of them has no side effects.
                                            ' Duplicate leftovers are accepted. Example: with
                                            ' leftovers 4, 4, 9, a 27 row keyed 4 passes, and the
                                            ' checks below give left1 = 4 and left2 = 9.
                                            If cur = rest1 Or cur = rest2 Or cur = rest3 Then
                                                ' Columns 1 and 2 of the 27 row are the two links
                                                ' tried against the 15 table. Columns 3 and 4 are
                                                ' kept for the pair test on the first 24 row. Column
                                                ' 0 is the same value as cur.
                                                Dim p27c0, p27c1, p27c2, p27c3, p27c4 As Integer
                                                p27c0 = vPozicIgrok27(i27, 0)
                                                p27c1 = vPozicIgrok27(i27, 1)
                                                p27c2 = vPozicIgrok27(i27, 2)
                                                p27c3 = vPozicIgrok27(i27, 3)
                                                p27c4 = vPozicIgrok27(i27, 4)
                                                ' A Select Case True with a single Case True always
                                                ' enters its body. The block only groups statements
                                                ' and adds no condition.
                                                Select Case True
                                                    Case True
                                                        ' found27 plays the same first-match role as
                                                        ' found13. Because it is a loop-body Dim, it must be
                                                        ' reset to 0 here. Otherwise a 1 left by an earlier
                                                        ' 27 row would skip all three checks and leave left1
                                                        ' and left2 from that earlier row.
                                                        Dim found27 As Integer
                                                        found27 = 0
                                                        ' The If above guarantees one of these matches. When
                                                        ' two leftovers hold the same value, the earlier one
                                                        ' counts as used and the later one stays in left1 or
                                                        ' left2.
                                                        If found27 = 0 Then
                                                            ' When the key equals rest1, the other two
                                                            ' leftovers, rest2 and rest3, are the values the
                                                            ' first 24 row must later hold in column 4 or 5.
                                                            If cur = rest1 Then
                                                                left1 = rest2
                                                                left2 = rest3
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        If found27 = 0 Then
                                                            ' This branch is reached when the key equals rest2
                                                            ' but not rest1. Example: leftovers 3, 8, 10 with
                                                            ' key 8 give left1 = 3 and left2 = 10.
                                                            If cur = rest2 Then
                                                                left1 = rest1
                                                                left2 = rest3
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        If found27 = 0 Then
                                                            ' This branch is reached only when the key equals
                                                            ' rest3 alone. rest1 and rest2 are then passed on to
                                                            ' the 24 step.
                                                            If cur = rest3 Then
                                                                left1 = rest1
                                                                left2 = rest2
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        ' found27 is always 1 at this point, because the If
                                                        ' on the key already required it to equal one of the
                                                        ' three leftovers.
                                                        If found27 = 1 Then
                                                            ' This is another Select Case True that is always
                                                            ' taken. The 15 scan below runs once for each 27 row
                                                            ' that gets this far.
                                                            Select Case True
                                                                Case True
                                                                    ' The 15 row must have column 1 or column 2 of the
                                                                    ' 27 row in its column 0. Its columns 6 and 7 must
                                                                    ' pass, and the 27 column that did not serve as the
                                                                    ' key must pass too.
                                                                    For i15 As Integer = 0 To vNumPozicIgrok15 - 1
                                                                        ' For each 15 row, cur now holds the row's column 0.
                                                                        ' The 27 row's key is no longer needed, because
                                                                        ' left1 and left2 already record which leftovers it
                                                                        ' did not use.
                                                                        cur = vPozicIgrok15(i15, 0)
                                                                        Select Case cur
                                                                            ' A 15 row keyed by neither link column of the 27
                                                                            ' row falls through with no action, and no f2 call
                                                                            ' is made for it.
                                                                            Case p27c1, p27c2
                                                                                ' p15c1 and p15c2 are the links to the first 24 row.
                                                                                ' p15c3 is kept for the later rule that the second
                                                                                ' 15 row must differ from this one in column 3.
                                                                                ' p15c6 and p15c7 go to fAdvantage_loss straight
                                                                                ' away.
                                                                                Dim p15c0, p15c1, p15c2, p15c6, p15c7, p15c3 As Integer
                                                                                p15c0 = vPozicIgrok15(i15, 0)
                                                                                p15c1 = vPozicIgrok15(i15, 1)
                                                                                p15c2 = vPozicIgrok15(i15, 2)
                                                                                p15c6 = vPozicIgrok15(i15, 6)
                                                                                p15c7 = vPozicIgrok15(i15, 7)
                                                                                p15c3 = vPozicIgrok15(i15, 3)
                                                                                ' Columns 6 and 7 are tested before the link is
                                                                                ' resolved. A 15 row that fails here is dropped,
                                                                                ' whichever 27 column it matched.
                                                                                If Not f2.fAdvantage_loss(p15c6) And Not f2.fAdvantage_loss(p15c7) Then
                                                                                    Dim found15 As Integer
                                                                                    ' found15 must start at 0 for each 15 row, for the
                                                                                    ' same loop-body reason as the earlier flags. A
                                                                                    ' stale 1 would skip both checks below and leave
                                                                                    ' other27 from an earlier 15 row.
                                                                                    found15 = 0
                                                                                    ' Column 1 is checked first, so when p27c1 and p27c2
                                                                                    ' are equal, other27 gets that same value. Example:
                                                                                    ' p27c1 = 4, p27c2 = 6 and a 15 row keyed 6 give
                                                                                    ' other27 = 4.
                                                                                    If found15 = 0 Then
                                                                                        ' When the key equals column 1 of the 27 row, column
                                                                                        ' 2 is the value that still has to pass
                                                                                        ' fAdvantage_loss.
                                                                                        If cur = p27c1 Then
                                                                                            other27 = p27c2
                                                                                            found15 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If found15 = 0 Then
                                                                                        ' This branch is reached only when the key equals
                                                                                        ' column 2 of the 27 row and not column 1.
                                                                                        If cur = p27c2 Then
                                                                                            other27 = p27c1
                                                                                            found15 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If found15 = 1 Then
                                                                                        ' Which 27 column is tested depends on which one
                                                                                        ' keyed the 15 row, so one 27 row can succeed with
                                                                                        ' one 15 row and fail with another. Example: p27c1 =
                                                                                        ' 4 and p27c2 = 6, where fAdvantage_loss is True
                                                                                        ' only for 6. A 15 row keyed 6 tests 4 and goes on,
                                                                                        ' while a 15 row keyed 4 tests 6 and stops here.
                                                                                        If Not f2.fAdvantage_loss(other27) Then
                                                                                            ' The first 24 row must have column 1 or column 2 of
                                                                                            ' the 15 row in its column 0.
                                                                                            For i24 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                                                ' From here on, cur holds the key of the first 24
                                                                                                ' row. foundA below compares it with p15c1 and p15c2
                                                                                                ' to tell which link was used.
                                                                                                cur = vPozicIgrok24(i24, 0)
                                                                                                Select Case cur
                                                                                                    Case p15c1, p15c2
                                                                                                        ' p24c0 is both the value that may be stored as the
                                                                                                        ' result and the key every j24 row must share. p24c1
                                                                                                        ' must reappear in column 4 or 5 of that j24 row.
                                                                                                        ' p24c2 and p24c3 form the pair used in the skip
                                                                                                        ' test here and in the j24 match.
                                                                                                        Dim p24c1, p24c4, p24c5, p24c2, p24c3, p24c0 As Integer
                                                                                                        p24c1 = vPozicIgrok24(i24, 1)
                                                                                                        p24c4 = vPozicIgrok24(i24, 4)
                                                                                                        p24c5 = vPozicIgrok24(i24, 5)
                                                                                                        p24c2 = vPozicIgrok24(i24, 2)
                                                                                                        p24c3 = vPozicIgrok24(i24, 3)
                                                                                                        p24c0 = vPozicIgrok24(i24, 0)
                                                                                                        ' Select Case True takes the first Case whose
                                                                                                        ' expression is True. The first Case has no body, so
                                                                                                        ' only rows that fail it reach Case Else and
                                                                                                        ' continue.
                                                                                                        Select Case True
                                                                                                            ' And binds tighter than Or, so this reads as (p24c2
                                                                                                            ' = p27c3 And p24c3 = p27c4) Or (p24c3 = p27c3 And
                                                                                                            ' p24c2 = p27c4). A 24 row whose columns 2 and 3
                                                                                                            ' hold the same pair as columns 3 and 4 of the 27
                                                                                                            ' row, in either order, takes this empty branch and
                                                                                                            ' is skipped. Example: the 27 row holds 3 and 8. A
                                                                                                            ' 24 row with 8 and 3 is skipped; one with 8 and 5
                                                                                                            ' goes on.
                                                                                                            Case p24c2 = p27c3 And p24c3 = p27c4 Or p24c3 = p27c3 And p24c2 = p27c4
                                                                                                            ' All further work for the first 24 row runs inside
                                                                                                            ' this Case Else: its three f2 checks, the foundA
                                                                                                            ' and foundB steps, and the whole second half of the
                                                                                                            ' chain.
                                                                                                            Case Else
                                                                                                                ' Columns 1, 4 and 5 of the first 24 row must all
                                                                                                                ' pass.
                                                                                                                If Not f2.fAdvantage_loss(p24c1) And Not f2.fAdvantage_loss(p24c4) And Not f2.fAdvantage_loss(p24c5) Then
                                                                                                                    ' foundA and foundB are loop-body Dims. Each is set
                                                                                                                    ' to 0 just before its own checks, so a 1 left by an
                                                                                                                    ' earlier 24 row cannot carry over.
                                                                                                                    Dim foundA, foundB As Integer
                                                                                                                    foundA = 0
                                                                                                                    ' The Case above guarantees one of these two hits.
                                                                                                                    ' other15 is the column of the 15 row that was not
                                                                                                                    ' used as the key, with column 1 checked first.
                                                                                                                    If foundA = 0 Then
                                                                                                                        ' When the key equals column 1 of the 15 row, column
                                                                                                                        ' 2 becomes other15 and must pass fAdvantage_loss
                                                                                                                        ' before the second half of the chain is tried.
                                                                                                                        If cur = p15c1 Then
                                                                                                                            other15 = p15c2
                                                                                                                            foundA = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundA = 0 Then
                                                                                                                        ' This branch is reached when the key equals column
                                                                                                                        ' 2 of the 15 row but not column 1, so column 1
                                                                                                                        ' becomes other15.
                                                                                                                        If cur = p15c2 Then
                                                                                                                            other15 = p15c1
                                                                                                                            foundA = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' This step is not guaranteed. Column 4 or 5 of the
                                                                                                                    ' 24 row must equal one of the two leftovers from
                                                                                                                    ' the 27 step, and otherLeft becomes the leftover
                                                                                                                    ' that was not matched. The order is column 4
                                                                                                                    ' against left1, then column 4 against left2, then
                                                                                                                    ' column 5, so column 4 decides when both columns
                                                                                                                    ' match. Example: left1 = 5, left2 = 8, p24c4 = 8
                                                                                                                    ' and p24c5 = 5 give otherLeft = 5. A row with
                                                                                                                    ' neither column matching is dropped.
                                                                                                                    foundB = 0
                                                                                                                    ' Column 4 compared with left1 is tried first and
                                                                                                                    ' wins whatever column 5 holds. Example: left1 = 5,
                                                                                                                    ' left2 = 8 and p24c4 = 5 give otherLeft = 8, even
                                                                                                                    ' if p24c5 is also 8.
                                                                                                                    If foundB = 0 Then
                                                                                                                        If p24c4 = left1 Then
                                                                                                                            otherLeft = left2
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        ' When left1 and left2 are equal, a column 4 match
                                                                                                                        ' is always taken by the check above, so this check
                                                                                                                        ' can only succeed when the two leftovers differ.
                                                                                                                        If p24c4 = left2 Then
                                                                                                                            otherLeft = left1
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        ' Column 5 is used only when column 4 matches
                                                                                                                        ' neither leftover. Example: left1 = 5, left2 = 8,
                                                                                                                        ' p24c4 = 3 and p24c5 = 5 give otherLeft = 8.
                                                                                                                        If p24c5 = left1 Then
                                                                                                                            otherLeft = left2
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        ' This is the row's last chance: column 5 equal to
                                                                                                                        ' left2 gives otherLeft = left1. If this also fails,
                                                                                                                        ' foundB stays 0 and the combined test below drops
                                                                                                                        ' the row.
                                                                                                                        If p24c5 = left2 Then
                                                                                                                            otherLeft = left1
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Both remaining values, other15 and otherLeft, must
                                                                                                                    ' pass before the second half of the chain is tried.
                                                                                                                    If foundA = 1 And foundB = 1 Then
                                                                                                                        ' Both calls run even when the first one already
                                                                                                                        ' returns True. Passing this check fixes the first
                                                                                                                        ' half of the chain: the 20, 13, 27 and 15 rows and
                                                                                                                        ' the first 24 row. The scans below then look for
                                                                                                                        ' the j24 row, the second 15 row and the third 24
                                                                                                                        ' row, and none of them changes those earlier
                                                                                                                        ' values.
                                                                                                                        If Not f2.fAdvantage_loss(other15) And Not f2.fAdvantage_loss(otherLeft) Then
                                                                                                                            ' Second scan of the 24 table, for rows with the
                                                                                                                            ' same column 0 as the first 24 row. The scan
                                                                                                                            ' includes that row itself, which qualifies when its
                                                                                                                            ' own column 4 or 5 equals its column 1. Work grows
                                                                                                                            ' with the product of all the table sizes, and the
                                                                                                                            ' 24 table is walked three levels deep.
                                                                                                                            For j24 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                                                                                ' cur now takes the key of each row in the second 24
                                                                                                                                ' scan. The first 24 row's key is still held in
                                                                                                                                ' p24c0. When this loop ends, the i24 loop reads cur
                                                                                                                                ' again only after its next pass has overwritten it.
                                                                                                                                cur = vPozicIgrok24(j24, 0)
                                                                                                                                ' Only rows keyed like the first 24 row go on.
                                                                                                                                ' Example: p24c0 = 17 selects every row whose column
                                                                                                                                ' 0 is 17, and the first 24 row is always among
                                                                                                                                ' them.
                                                                                                                                If cur = p24c0 Then
                                                                                                                                    ' q24c1 is the link to the second 15 row. q24c2 and
                                                                                                                                    ' q24c3 form the pair that the third 24 row must not
                                                                                                                                    ' repeat. q24c1, q24c4 and q24c5 also go to
                                                                                                                                    ' fAdvantage_loss.
                                                                                                                                    Dim q24c1, q24c4, q24c5, q24c2, q24c3, q24c0 As Integer
                                                                                                                                    q24c1 = vPozicIgrok24(j24, 1)
                                                                                                                                    q24c4 = vPozicIgrok24(j24, 4)
                                                                                                                                    q24c5 = vPozicIgrok24(j24, 5)
                                                                                                                                    q24c2 = vPozicIgrok24(j24, 2)
                                                                                                                                    q24c3 = vPozicIgrok24(j24, 3)
                                                                                                                                    q24c0 = vPozicIgrok24(j24, 0)
                                                                                                                                    ' This Select Case has a single Case and no Case
                                                                                                                                    ' Else, so a j24 row that fails the combined test
                                                                                                                                    ' does nothing and the scan moves on.
                                                                                                                                    Select Case True
                                                                                                                                        ' The outer parentheses are required. Without them,
                                                                                                                                        ' And would tie the column 4/5 test only to the
                                                                                                                                        ' second half of the pair test. The row must hold
                                                                                                                                        ' the same columns 2 and 3 pair as the first 24 row,
                                                                                                                                        ' in either order, and must have that row's column 1
                                                                                                                                        ' in its column 4 or 5. Example: the first row has
                                                                                                                                        ' columns 1 to 3 = 10, 2, 9. A row with columns 2 to
                                                                                                                                        ' 5 = 9, 2, 10, 14 qualifies, since 10 is in column
                                                                                                                                        ' 4.
                                                                                                                                        Case (q24c2 = p24c2 And q24c3 = p24c3 Or q24c3 = p24c2 And q24c2 = p24c3) And (q24c4 = p24c1 Or q24c5 = p24c1)
                                                                                                                                            ' Columns 1, 4 and 5 of this row must pass as well.
                                                                                                                                            If Not f2.fAdvantage_loss(q24c1) And Not f2.fAdvantage_loss(q24c4) And Not f2.fAdvantage_loss(q24c5) Then
                                                                                                                                                ' ready is set to True just before its If, so the
                                                                                                                                                ' block under it always runs.
                                                                                                                                                Dim ready As Boolean
                                                                                                                                                ready = True
                                                                                                                                                If ready Then
                                                                                                                                                    ' ok starts as True, so its If is entered. From then
                                                                                                                                                    ' on, each pass of the second 15 scan and the third
                                                                                                                                                    ' 24 scan reassigns it.
                                                                                                                                                    Dim ok As Boolean
                                                                                                                                                    ok = True
                                                                                                                                                    If ok Then
                                                                                                                                                        ' The second 15 row must have q24c1 in column 0. ok
                                                                                                                                                        ' is reassigned at the start of every pass, so
                                                                                                                                                        ' whatever the inner 24 scan left in it does not
                                                                                                                                                        ' carry over into the next 15 row.
                                                                                                                                                        For j15 As Integer = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                            ' cur now holds the second 15 row's key. The j24
                                                                                                                                                            ' loop body does not read cur again after this loop
                                                                                                                                                            ' starts, and its next pass reassigns cur before
                                                                                                                                                            ' using it.
                                                                                                                                                            cur = vPozicIgrok15(j15, 0)
                                                                                                                                                            ' The first = assigns and the second compares, so ok
                                                                                                                                                            ' becomes True only when this row's key equals
                                                                                                                                                            ' q24c1.
                                                                                                                                                            ok = cur = q24c1
                                                                                                                                                            ' Only a 15 row keyed by q24c1 is read further.
                                                                                                                                                            ' Example: q24c1 = 10 selects the 15 rows whose
                                                                                                                                                            ' column 0 is 10, and every other row leaves ok
                                                                                                                                                            ' False until the next pass.
                                                                                                                                                            If ok Then
                                                                                                                                                                ' q15c1 and q15c2 are the links to the third 24 row.
                                                                                                                                                                ' q15c3 is compared with p15c3. q15c6 and q15c7 go
                                                                                                                                                                ' to fAdvantage_loss.
                                                                                                                                                                Dim q15c0, q15c1, q15c2, q15c6, q15c7, q15c3 As Integer
                                                                                                                                                                q15c0 = vPozicIgrok15(j15, 0)
                                                                                                                                                                q15c1 = vPozicIgrok15(j15, 1)
                                                                                                                                                                q15c2 = vPozicIgrok15(j15, 2)
                                                                                                                                                                q15c6 = vPozicIgrok15(j15, 6)
                                                                                                                                                                q15c7 = vPozicIgrok15(j15, 7)
                                                                                                                                                                q15c3 = vPozicIgrok15(j15, 3)
                                                                                                                                                                ' A row whose column 3 equals the first 15 row's
                                                                                                                                                                ' column 3 is rejected, whatever its key. Its
                                                                                                                                                                ' columns 6 and 7 must also pass.
                                                                                                                                                                ok = Not (q15c3 = p15c3) And Not f2.fAdvantage_loss(q15c6) And Not f2.fAdvantage_loss(q15c7)
                                                                                                                                                                ' The first 15 row always equals itself in column 3,
                                                                                                                                                                ' so it can never serve as the second 15 row, even
                                                                                                                                                                ' when its key equals q24c1. Any other row that
                                                                                                                                                                ' shares its column 3 value is excluded in the same
                                                                                                                                                                ' way.
                                                                                                                                                                If ok Then
                                                                                                                                                                    ' Third scan of the 24 table, for rows with column 1
                                                                                                                                                                    ' or column 2 of the second 15 row in column 0.
                                                                                                                                                                    For k24 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                                                                                                                        ' cur now holds the third 24 row's key. The found15b
                                                                                                                                                                        ' checks below compare cur with q15c1 and q15c2, so
                                                                                                                                                                        ' they must stay in this loop body, after this
                                                                                                                                                                        ' assignment.
                                                                                                                                                                        cur = vPozicIgrok24(k24, 0)
                                                                                                                                                                        Select Case cur
                                                                                                                                                                            ' Only rows keyed by one of the second 15 row's link
                                                                                                                                                                            ' columns go on. Any other row falls through the
                                                                                                                                                                            ' Select Case and leaves ok unchanged, and that
                                                                                                                                                                            ' value is not read again before it is reassigned.
                                                                                                                                                                            Case q15c1, q15c2
                                                                                                                                                                                ' s24c2 and s24c3 feed the pair test against the j24
                                                                                                                                                                                ' row. s24c1, s24c4 and s24c5 feed the three f2
                                                                                                                                                                                ' checks.
                                                                                                                                                                                Dim s24c1, s24c4, s24c5, s24c2, s24c3, s24c0 As Integer
                                                                                                                                                                                s24c1 = vPozicIgrok24(k24, 1)
                                                                                                                                                                                s24c4 = vPozicIgrok24(k24, 4)
                                                                                                                                                                                s24c5 = vPozicIgrok24(k24, 5)
                                                                                                                                                                                s24c2 = vPozicIgrok24(k24, 2)
                                                                                                                                                                                s24c3 = vPozicIgrok24(k24, 3)
                                                                                                                                                                                s24c0 = vPozicIgrok24(k24, 0)
                                                                                                                                                                                ' This is the same either-order pair test as before,
                                                                                                                                                                                ' now against columns 2 and 3 of the q24 row. A
                                                                                                                                                                                ' matching row takes the empty branch and is
                                                                                                                                                                                ' skipped. The next row then overwrites ok.
                                                                                                                                                                                ok = s24c2 = q24c2 And s24c3 = q24c3 Or s24c3 = q24c2 And s24c2 = q24c3
                                                                                                                                                                                ' The pair test against the j24 row also catches the
                                                                                                                                                                                ' first 24 row and the j24 row itself, because both
                                                                                                                                                                                ' hold that pair in one order or the other. Neither
                                                                                                                                                                                ' can ever be the third 24 row. Example: j24 columns
                                                                                                                                                                                ' 2 and 3 = 9, 2 and first 24 row columns 2 and 3 =
                                                                                                                                                                                ' 2, 9. The swapped half of the test matches, so the
                                                                                                                                                                                ' first 24 row is skipped.
                                                                                                                                                                                If ok Then
                                                                                                                                                                                Else
                                                                                                                                                                                    ' Columns 1, 4 and 5 of the third 24 row must all
                                                                                                                                                                                    ' pass.
                                                                                                                                                                                    ok = Not f2.fAdvantage_loss(s24c1) And Not f2.fAdvantage_loss(s24c4) And Not f2.fAdvantage_loss(s24c5)
                                                                                                                                                                                    ' ok is True here only when all three columns
                                                                                                                                                                                    ' passed. A failing row leaves ok False, and the
                                                                                                                                                                                    ' next 24 row or the next 15 row overwrites it
                                                                                                                                                                                    ' before it is read again.
                                                                                                                                                                                    If ok Then
                                                                                                                                                                                        Dim found15b As Integer
                                                                                                                                                                                        ' found15b is reset for each qualifying 24 row, for
                                                                                                                                                                                        ' the same loop-body reason as the other found
                                                                                                                                                                                        ' flags.
                                                                                                                                                                                        found15b = 0
                                                                                                                                                                                        ' other15b is the column of the second 15 row that
                                                                                                                                                                                        ' was not used as the key. Column 1 wins when both
                                                                                                                                                                                        ' columns hold the key.
                                                                                                                                                                                        If found15b = 0 Then
                                                                                                                                                                                            ' When the key equals column 1 of the second 15 row,
                                                                                                                                                                                            ' other15b is its column 2. Example: q15c1 = 12,
                                                                                                                                                                                            ' q15c2 = 3 and a 24 row keyed 12 give other15b = 3.
                                                                                                                                                                                            If cur = q15c1 Then
                                                                                                                                                                                                other15b = q15c2
                                                                                                                                                                                                found15b = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        If found15b = 0 Then
                                                                                                                                                                                            ' This branch is reached only when the key equals
                                                                                                                                                                                            ' column 2 and not column 1. Column 1 is then the
                                                                                                                                                                                            ' value that must pass.
                                                                                                                                                                                            If cur = q15c2 Then
                                                                                                                                                                                                other15b = q15c1
                                                                                                                                                                                                found15b = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' found15b is always 1 here, because the Case on cur
                                                                                                                                                                                        ' already required it to equal q15c1 or q15c2.
                                                                                                                                                                                        If found15b = 1 Then
                                                                                                                                                                                            ' This is the last f2 test of the chain. If it
                                                                                                                                                                                            ' fails, the k24 loop moves on to the next 24 row,
                                                                                                                                                                                            ' and the outer loops go on after that, so the
                                                                                                                                                                                            ' search does not stop.
                                                                                                                                                                                            If Not f2.fAdvantage_loss(other15b) Then
                                                                                                                                                                                                ' The stored move is column 0 of the first 24 row,
                                                                                                                                                                                                ' the key it shares with the j24 row. It is not a
                                                                                                                                                                                                ' value from the rows found after it. Exit Sub
                                                                                                                                                                                                ' leaves the whole routine, so no later chain can
                                                                                                                                                                                                ' replace the result.
                                                                                                                                                                                                vPozicIgrok = p24c0
                                                                                                                                                                                                ' Example chain: 20 row columns 0, 1 = 5, 9. A 13
                                                                                                                                                                                                ' row with columns 0, 3, 4, 5 = 9, 2, 6, 14 leaves
                                                                                                                                                                                                ' 2, 6, 14. A 27 row keyed 6 with columns 1, 2 = 13,
                                                                                                                                                                                                ' 20 leaves 2 and 14. A 15 row keyed 13 with columns
                                                                                                                                                                                                ' 1, 2 = 17, 30 follows. A first 24 row keyed 17
                                                                                                                                                                                                ' with column 4 = 14 gives otherLeft = 2. If the
                                                                                                                                                                                                ' remaining rows are found and every check passes,
                                                                                                                                                                                                ' 17 is stored.
                                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                                ' Exit Sub leaves from inside all eight nested loops
                                                                                                                                                                                                ' at once. An Exit For here would end only the k24
                                                                                                                                                                                                ' loop, and the search would go on and could
                                                                                                                                                                                                ' overwrite vPozicIgrok with a later chain.
                                                                                                                                                                                                Exit Sub
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                        End Select
                                                                                                                                                                    Next
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                    End Select
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                        End Select
                                                                                                End Select
                                                                                            Next
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                            End Select
                                                        End If
                                                End Select
                                            End If
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        ' Same search as the n = 2 branch, step for step, with the vPozicProtivnik tables and
        ' counts in place of the vPozicIgrok ones. fAdvantage_prize_4Z is used where that branch
        ' uses fAdvantage_loss. This test runs only after the n = 2 branch has finished, and only
        ' one of the two can match a given n.
        If n = 1 Then
            ' These locals are declared inside the n = 1 If block, so they are separate from the n
            ' = 2 variables of the same names. Only one branch runs per call, so on entry they
            ' hold 0, and they are first written by this branch's own 13 step.
            Dim rest1, left1, other27, other15, otherLeft, other15b As Integer
            ' rest2, left2 and rest3 have the same roles here as in the n = 2 branch: leftovers of
            ' the 13 step and of the 27 step.
            Dim rest2, left2, rest3 As Integer
            ' The opponent 20 table is walked in row order, bounded by vNumPozicProtivnik20. The
            ' player tables and counts are not read in this branch, so its result depends only on
            ' the opponent tables and the two f2 functions.
            For i20 As Integer = 0 To vNumPozicProtivnik20 - 1
                ' Of each opponent 20 row, the chain uses columns 0 and 1. Column 0 goes to both
                ' f2 calls below. Column 1 goes to fPosRoundPos and then serves as the link into
                ' the 13 table.
                Dim p20c0, p20c1, p20c3, p20c4, p20c5 As Integer
                p20c0 = vPozicProtivnik20(i20, 0)
                p20c1 = vPozicProtivnik20(i20, 1)
                p20c3 = vPozicProtivnik20(i20, 3)
                p20c4 = vPozicProtivnik20(i20, 4)
                p20c5 = vPozicProtivnik20(i20, 5)
                ' Every position test in this branch uses fAdvantage_prize_4Z. A change to any
                ' step of the chain has to be made in both branches to keep them matching.
                If f2.fPosRoundPos(p20c0, p20c1) And Not f2.fAdvantage_prize_4Z(p20c0) Then
                    ' For each passing 20 row, the whole opponent 13 table is scanned again from
                    ' row 0. Example: 3 passing 20 rows and 50 rows in the 13 table give 150 link
                    ' tests before any deeper step runs.
                    For i13 As Integer = 0 To vNumPozicProtivnik13 - 1
                        ' cur again lives at 13-loop level. It is shared by every deeper loop of
                        ' this branch, and each of those loops overwrites it with the key of its
                        ' own row.
                        Dim cur, p13c3, p13c4, p13c5 As Integer
                        cur = vPozicProtivnik13(i13, 0)
                        p13c3 = vPozicProtivnik13(i13, 3)
                        p13c4 = vPozicProtivnik13(i13, 4)
                        p13c5 = vPozicProtivnik13(i13, 5)
                        ' The link works as in the other branch: p20c1 must appear in column 0, 3,
                        ' 4 or 5 of the 13 row. Example: p20c1 = 6 with columns 0, 3, 4, 5 = 6, 2,
                        ' 9, 4 enters through column 0.
                        Select Case p20c1
                            Case cur, p13c3, p13c4, p13c5
                                Dim r13c0, r13c3 As Integer
                                r13c0 = vPozicProtivnik13(i13, 0)
                                r13c3 = vPozicProtivnik13(i13, 3)
                                Dim r13c4, r13c5 As Integer
                                r13c4 = vPozicProtivnik13(i13, 4)
                                r13c5 = vPozicProtivnik13(i13, 5)
                                Dim r13c8, r13c9 As Integer
                                ' Columns 8 and 9 of the opponent 13 row are the ones checked with
                                ' fAdvantage_prize_4Z, and only after the row has matched the
                                ' link.
                                r13c8 = vPozicProtivnik13(i13, 8)
                                r13c9 = vPozicProtivnik13(i13, 9)
                                ' A linked 13 row is dropped when fAdvantage_prize_4Z is True for
                                ' column 8 or column 9. Only rows where both calls give False have
                                ' their leftovers worked out.
                                If Not f2.fAdvantage_prize_4Z(r13c8) And Not f2.fAdvantage_prize_4Z(r13c9) Then
                                    Dim found13 As Integer
                                    ' found13 must be reset for each row here too. It is a
                                    ' different variable from the n = 2 found13 but has the same
                                    ' loop-body lifetime.
                                    found13 = 0
                                    If found13 = 0 Then
                                        ' Continuing the example above: column 0 holds the link 6,
                                        ' so rest1 = 2, rest2 = 9 and rest3 = 4.
                                        If p20c1 = cur Then
                                            rest1 = p13c3
                                            rest2 = p13c4
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' If the link sits in both column 3 and column 5, this
                                        ' branch wins and the copy in column 5 stays as rest3.
                                        ' Example: columns 0, 3, 4, 5 = 1, 5, 8, 5 with p20c1 = 5
                                        ' give rest1 = 1, rest2 = 8 and rest3 = 5.
                                        If p20c1 = p13c3 Then
                                            rest1 = cur
                                            rest2 = p13c4
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' A link in column 4 gives rest1 = column 0, rest2 =
                                        ' column 3 and rest3 = column 5.
                                        If p20c1 = p13c4 Then
                                            rest1 = cur
                                            rest2 = p13c3
                                            rest3 = p13c5
                                            found13 = 1
                                        End If
                                    End If
                                    If found13 = 0 Then
                                        ' Example: columns 0, 3, 4, 5 = 2, 7, 1, 11 with p20c1 =
                                        ' 11 reach this last branch and give rest1 = 2, rest2 = 7
                                        ' and rest3 = 1.
                                        If p20c1 = p13c5 Then
                                            rest1 = cur
                                            rest2 = p13c3
                                            rest3 = p13c4
                                            found13 = 1
                                        End If
                                    End If
                                    ' found13 is 1 for every row that got past the Case and the
                                    ' two f2 checks, so each such 13 row starts one full scan of
                                    ' the opponent 27 table.
                                    If found13 = 1 Then
                                        For i27 As Integer = 0 To vNumPozicProtivnik27 - 1
                                            cur = vPozicProtivnik27(i27, 0)
                                            ' Example: leftovers 2, 9, 4 from the column 0 case
                                            ' above let a 27 row keyed 9 through. Rows keyed 3 or
                                            ' 6 are skipped without their columns 1 to 4 being
                                            ' read.
                                            If cur = rest1 Or cur = rest2 Or cur = rest3 Then
                                                ' All five columns are read before the key is sorted
                                                ' out, so the opponent 27 table must be at least
                                                ' five columns wide.
                                                Dim p27c0, p27c1, p27c2, p27c3, p27c4 As Integer
                                                p27c0 = vPozicProtivnik27(i27, 0)
                                                p27c1 = vPozicProtivnik27(i27, 1)
                                                p27c2 = vPozicProtivnik27(i27, 2)
                                                p27c3 = vPozicProtivnik27(i27, 3)
                                                p27c4 = vPozicProtivnik27(i27, 4)
                                                ' As in the other branch, this Select Case True
                                                ' always enters its body.
                                                Select Case True
                                                    Case True
                                                        Dim found27 As Integer
                                                        ' found27 is reset for each 27 row, for the same
                                                        ' reason as found13.
                                                        found27 = 0
                                                        If found27 = 0 Then
                                                            ' Continuing the example with leftovers 2, 9, 4: a
                                                            ' key of 2 gives left1 = 9 and left2 = 4.
                                                            If cur = rest1 Then
                                                                left1 = rest2
                                                                left2 = rest3
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        If found27 = 0 Then
                                                            ' With leftovers 2, 9, 4 and key 9, this branch
                                                            ' gives left1 = 2 and left2 = 4.
                                                            If cur = rest2 Then
                                                                left1 = rest1
                                                                left2 = rest3
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        If found27 = 0 Then
                                                            ' With leftovers 2, 9, 4 and key 4, this branch
                                                            ' gives left1 = 2 and left2 = 9.
                                                            If cur = rest3 Then
                                                                left1 = rest1
                                                                left2 = rest2
                                                                found27 = 1
                                                            End If
                                                        End If
                                                        ' found27 is always 1 here, because the key already
                                                        ' matched one of the leftovers.
                                                        If found27 = 1 Then
                                                            Select Case True
                                                                Case True
                                                                    ' The opponent 15 table is scanned from row 0 for
                                                                    ' each 27 row that reaches this point.
                                                                    For i15 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                        cur = vPozicProtivnik15(i15, 0)
                                                                        Select Case cur
                                                                            ' Example: a 27 row with columns 1 and 2 = 13 and 5
                                                                            ' accepts 15 rows keyed 13 or 5. Every other 15 row
                                                                            ' falls through without being read further.
                                                                            Case p27c1, p27c2
                                                                                ' The opponent 15 table must be at least eight
                                                                                ' columns wide, since column 7 is read here.
                                                                                Dim p15c0, p15c1, p15c2, p15c6, p15c7, p15c3 As Integer
                                                                                p15c0 = vPozicProtivnik15(i15, 0)
                                                                                p15c1 = vPozicProtivnik15(i15, 1)
                                                                                p15c2 = vPozicProtivnik15(i15, 2)
                                                                                p15c6 = vPozicProtivnik15(i15, 6)
                                                                                p15c7 = vPozicProtivnik15(i15, 7)
                                                                                p15c3 = vPozicProtivnik15(i15, 3)
                                                                                ' Columns 6 and 7 of the opponent 15 row must both
                                                                                ' give False from fAdvantage_prize_4Z before the
                                                                                ' link to the 27 row is resolved.
                                                                                If Not f2.fAdvantage_prize_4Z(p15c6) And Not f2.fAdvantage_prize_4Z(p15c7) Then
                                                                                    Dim found15 As Integer
                                                                                    ' found15 is reset for each 15 row, so a stale 1
                                                                                    ' cannot skip the two checks below.
                                                                                    found15 = 0
                                                                                    If found15 = 0 Then
                                                                                        ' Continuing the example: a 15 row keyed 13 matches
                                                                                        ' column 1, so other27 = 5.
                                                                                        If cur = p27c1 Then
                                                                                            other27 = p27c2
                                                                                            found15 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If found15 = 0 Then
                                                                                        ' A 15 row keyed 5 matches column 2 instead, so
                                                                                        ' other27 = 13.
                                                                                        If cur = p27c2 Then
                                                                                            other27 = p27c1
                                                                                            found15 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If found15 = 1 Then
                                                                                        ' The 27 column that did not key the 15 row is the
                                                                                        ' one checked here, so which value must pass depends
                                                                                        ' on the 15 row found. With 13 and 5 as above, a row
                                                                                        ' keyed 13 tests 5 and a row keyed 5 tests 13.
                                                                                        If Not f2.fAdvantage_prize_4Z(other27) Then
                                                                                            ' The first opponent 24 scan starts over from row 0
                                                                                            ' for each 15 row that passes. The j24 and k24 loops
                                                                                            ' below walk the same table again.
                                                                                            For i24 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                                cur = vPozicProtivnik24(i24, 0)
                                                                                                Select Case cur
                                                                                                    ' Example: a 15 row with columns 1 and 2 = 17 and 20
                                                                                                    ' admits 24 rows keyed 17 or 20.
                                                                                                    Case p15c1, p15c2
                                                                                                        ' The opponent 24 table must be at least six columns
                                                                                                        ' wide, since column 5 is read here and in the two
                                                                                                        ' later scans.
                                                                                                        Dim p24c1, p24c4, p24c5, p24c2, p24c3, p24c0 As Integer
                                                                                                        p24c1 = vPozicProtivnik24(i24, 1)
                                                                                                        p24c4 = vPozicProtivnik24(i24, 4)
                                                                                                        p24c5 = vPozicProtivnik24(i24, 5)
                                                                                                        p24c2 = vPozicProtivnik24(i24, 2)
                                                                                                        p24c3 = vPozicProtivnik24(i24, 3)
                                                                                                        p24c0 = vPozicProtivnik24(i24, 0)
                                                                                                        ' Example: 27 columns 3 and 4 = 6 and 11. A 24 row
                                                                                                        ' whose columns 2 and 3 hold 6 and 11, or 11 and 6,
                                                                                                        ' stops here. A row with 6 and 12 goes on to Case
                                                                                                        ' Else.
                                                                                                        Select Case True
                                                                                                            ' The same skip applies: a 24 row whose columns 2
                                                                                                            ' and 3 repeat the 27 row's columns 3 and 4 in
                                                                                                            ' either order goes no further.
                                                                                                            Case p24c2 = p27c3 And p24c3 = p27c4 Or p24c3 = p27c3 And p24c2 = p27c4
                                                                                                            ' Rows that reach here differ from the 27 row's
                                                                                                            ' columns 3 and 4 as a pair, but they may still
                                                                                                            ' share one of those values, as 6 and 12 did in the
                                                                                                            ' example above.
                                                                                                            Case Else
                                                                                                                ' Columns 1, 4 and 5 of the first opponent 24 row
                                                                                                                ' must all give False from fAdvantage_prize_4Z. The
                                                                                                                ' foundA and foundB checks run only after these
                                                                                                                ' three calls.
                                                                                                                If Not f2.fAdvantage_prize_4Z(p24c1) And Not f2.fAdvantage_prize_4Z(p24c4) And Not f2.fAdvantage_prize_4Z(p24c5) Then
                                                                                                                    Dim foundA, foundB As Integer
                                                                                                                    ' foundA is reset before its checks, so each 24 row
                                                                                                                    ' starts without a value left from an earlier row.
                                                                                                                    foundA = 0
                                                                                                                    If foundA = 0 Then
                                                                                                                        ' Continuing the example with 15 columns 1 and 2 =
                                                                                                                        ' 17 and 20: a 24 row keyed 17 gives other15 = 20.
                                                                                                                        If cur = p15c1 Then
                                                                                                                            other15 = p15c2
                                                                                                                            foundA = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundA = 0 Then
                                                                                                                        ' A 24 row keyed 20 gives other15 = 17.
                                                                                                                        If cur = p15c2 Then
                                                                                                                            other15 = p15c1
                                                                                                                            foundA = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Example for the four checks below: left1 = 9,
                                                                                                                    ' left2 = 4, p24c4 = 1 and p24c5 = 4. Column 4
                                                                                                                    ' matches neither leftover, column 5 misses left1
                                                                                                                    ' and then matches left2, giving otherLeft = 9.
                                                                                                                    foundB = 0
                                                                                                                    If foundB = 0 Then
                                                                                                                        ' Column 4 equal to left1 wins outright, even if
                                                                                                                        ' column 5 also holds a leftover.
                                                                                                                        If p24c4 = left1 Then
                                                                                                                            otherLeft = left2
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        If p24c4 = left2 Then
                                                                                                                            otherLeft = left1
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        ' Column 5 is compared with left1 only when column 4
                                                                                                                        ' matched neither leftover.
                                                                                                                        If p24c5 = left1 Then
                                                                                                                            otherLeft = left2
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If foundB = 0 Then
                                                                                                                        If p24c5 = left2 Then
                                                                                                                            otherLeft = left1
                                                                                                                            foundB = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' A 24 row that passed the three f2 checks but held
                                                                                                                    ' no leftover in column 4 or 5 ends here, with
                                                                                                                    ' foundB = 0.
                                                                                                                    If foundA = 1 And foundB = 1 Then
                                                                                                                        ' other15 and otherLeft are the last values checked
                                                                                                                        ' for the first half of the opponent chain.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(other15) And Not f2.fAdvantage_prize_4Z(otherLeft) Then
                                                                                                                            For j24 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                cur = vPozicProtivnik24(j24, 0)
                                                                                                                                ' Only opponent 24 rows sharing the first 24 row's
                                                                                                                                ' key go on to the combined pair and column 1 test.
                                                                                                                                If cur = p24c0 Then
                                                                                                                                    Dim q24c1, q24c4, q24c5, q24c2, q24c3, q24c0 As Integer
                                                                                                                                    q24c1 = vPozicProtivnik24(j24, 1)
                                                                                                                                    q24c4 = vPozicProtivnik24(j24, 4)
                                                                                                                                    q24c5 = vPozicProtivnik24(j24, 5)
                                                                                                                                    q24c2 = vPozicProtivnik24(j24, 2)
                                                                                                                                    q24c3 = vPozicProtivnik24(j24, 3)
                                                                                                                                    q24c0 = vPozicProtivnik24(j24, 0)
                                                                                                                                    ' Example: the first 24 row has columns 1, 2, 3 =
                                                                                                                                    ' 14, 6, 1. A row with the same key and columns 2 to
                                                                                                                                    ' 5 = 6, 1, 3, 14 qualifies through column 5. One
                                                                                                                                    ' with 6, 1, 14, 3 qualifies through column 4. One
                                                                                                                                    ' with 6, 2, 14, 3 fails the pair test.
                                                                                                                                    Select Case True
                                                                                                                                        ' The parentheses matter here for the same reason as
                                                                                                                                        ' in the n = 2 branch.
                                                                                                                                        Case (q24c2 = p24c2 And q24c3 = p24c3 Or q24c3 = p24c2 And q24c2 = p24c3) And (q24c4 = p24c1 Or q24c5 = p24c1)
                                                                                                                                            ' All three columns of the j24 row must give False
                                                                                                                                            ' from fAdvantage_prize_4Z. Column 4 or 5 holds
                                                                                                                                            ' p24c1 by the Case above, so that value goes
                                                                                                                                            ' through fAdvantage_prize_4Z here a second time.
                                                                                                                                            If Not f2.fAdvantage_prize_4Z(q24c1) And Not f2.fAdvantage_prize_4Z(q24c4) And Not f2.fAdvantage_prize_4Z(q24c5) Then
                                                                                                                                                Dim ready As Boolean
                                                                                                                                                ' ready is assigned True just before its If, so that
                                                                                                                                                ' If always enters.
                                                                                                                                                ready = True
                                                                                                                                                If ready Then
                                                                                                                                                    Dim ok As Boolean
                                                                                                                                                    ' ok starts as True, and the j15 loop then reassigns
                                                                                                                                                    ' it on every pass.
                                                                                                                                                    ok = True
                                                                                                                                                    If ok Then
                                                                                                                                                        ' The second opponent 15 scan runs from row 0 for
                                                                                                                                                        ' each j24 row that passed.
                                                                                                                                                        For j15 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                            cur = vPozicProtivnik15(j15, 0)
                                                                                                                                                            ' The first = assigns and the second compares, as in
                                                                                                                                                            ' the other branch.
                                                                                                                                                            ok = cur = q24c1
                                                                                                                                                            ' Only rows keyed by q24c1 are read further. For all
                                                                                                                                                            ' other rows ok stays False until the next pass
                                                                                                                                                            ' reassigns it.
                                                                                                                                                            If ok Then
                                                                                                                                                                Dim q15c0, q15c1, q15c2, q15c6, q15c7, q15c3 As Integer
                                                                                                                                                                ' The same six columns are read as in the first 15
                                                                                                                                                                ' step. Column 3 is kept for comparison with p15c3.
                                                                                                                                                                q15c0 = vPozicProtivnik15(j15, 0)
                                                                                                                                                                q15c1 = vPozicProtivnik15(j15, 1)
                                                                                                                                                                q15c2 = vPozicProtivnik15(j15, 2)
                                                                                                                                                                q15c6 = vPozicProtivnik15(j15, 6)
                                                                                                                                                                q15c7 = vPozicProtivnik15(j15, 7)
                                                                                                                                                                q15c3 = vPozicProtivnik15(j15, 3)
                                                                                                                                                                ' The second 15 row again has to differ from the
                                                                                                                                                                ' first in column 3.
                                                                                                                                                                ok = Not (q15c3 = p15c3) And Not f2.fAdvantage_prize_4Z(q15c6) And Not f2.fAdvantage_prize_4Z(q15c7)
                                                                                                                                                                ' Example: p15c3 = 4. A second 15 row with column 3
                                                                                                                                                                ' = 4 is refused even if its columns 6 and 7 pass. A
                                                                                                                                                                ' row with column 3 = 7 goes on if both pass.
                                                                                                                                                                If ok Then
                                                                                                                                                                    For k24 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                                                        cur = vPozicProtivnik24(k24, 0)
                                                                                                                                                                        Select Case cur
                                                                                                                                                                            ' Example: q15c1 = 21 and q15c2 = 8 admit third 24
                                                                                                                                                                            ' rows keyed 21 or 8.
                                                                                                                                                                            Case q15c1, q15c2
                                                                                                                                                                                Dim s24c1, s24c4, s24c5, s24c2, s24c3, s24c0 As Integer
                                                                                                                                                                                s24c1 = vPozicProtivnik24(k24, 1)
                                                                                                                                                                                s24c4 = vPozicProtivnik24(k24, 4)
                                                                                                                                                                                s24c5 = vPozicProtivnik24(k24, 5)
                                                                                                                                                                                s24c2 = vPozicProtivnik24(k24, 2)
                                                                                                                                                                                s24c3 = vPozicProtivnik24(k24, 3)
                                                                                                                                                                                s24c0 = vPozicProtivnik24(k24, 0)
                                                                                                                                                                                ' Example: j24 columns 2 and 3 = 6 and 1. A third 24
                                                                                                                                                                                ' row with 1 and 6 makes ok True and is skipped by
                                                                                                                                                                                ' the empty branch. A row with 6 and 4 makes ok
                                                                                                                                                                                ' False and goes on to the f2 checks.
                                                                                                                                                                                ok = s24c2 = q24c2 And s24c3 = q24c3 Or s24c3 = q24c2 And s24c2 = q24c3
                                                                                                                                                                                ' The empty Then branch skips matching rows, so ok
                                                                                                                                                                                ' is True exactly for rows that go no further, the
                                                                                                                                                                                ' opposite of its meaning in the j15 step.
                                                                                                                                                                                If ok Then
                                                                                                                                                                                Else
                                                                                                                                                                                    ' Here ok goes back to its usual meaning: it is True
                                                                                                                                                                                    ' only when all three columns give False from
                                                                                                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                                                                                                    ok = Not f2.fAdvantage_prize_4Z(s24c1) And Not f2.fAdvantage_prize_4Z(s24c4) And Not f2.fAdvantage_prize_4Z(s24c5)
                                                                                                                                                                                    If ok Then
                                                                                                                                                                                        Dim found15b As Integer
                                                                                                                                                                                        ' found15b is reset for each qualifying 24 row.
                                                                                                                                                                                        found15b = 0
                                                                                                                                                                                        If found15b = 0 Then
                                                                                                                                                                                            ' Continuing with q15c1 = 21 and q15c2 = 8: a row
                                                                                                                                                                                            ' keyed 21 gives other15b = 8.
                                                                                                                                                                                            If cur = q15c1 Then
                                                                                                                                                                                                other15b = q15c2
                                                                                                                                                                                                found15b = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        If found15b = 0 Then
                                                                                                                                                                                            ' A row keyed 8 gives other15b = 21.
                                                                                                                                                                                            If cur = q15c2 Then
                                                                                                                                                                                                other15b = q15c1
                                                                                                                                                                                                found15b = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        If found15b = 1 Then
                                                                                                                                                                                            ' This is the last test of the opponent chain. If it
                                                                                                                                                                                            ' fails, the k24 loop moves on to the next 24 row,
                                                                                                                                                                                            ' and the search goes on.
                                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(other15b) Then
                                                                                                                                                                                                ' The result goes into vPozicIgrok, the same field
                                                                                                                                                                                                ' the n = 2 branch writes, and vFlag3 is raised the
                                                                                                                                                                                                ' same way.
                                                                                                                                                                                                vPozicIgrok = p24c0
                                                                                                                                                                                                ' vFlag3 = 1 marks the find exactly as the n = 2
                                                                                                                                                                                                ' branch does, so the two fields alone do not show
                                                                                                                                                                                                ' which n produced the result.
                                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                                ' Without this exit, the remaining loops would keep
                                                                                                                                                                                                ' searching, and a later opponent chain would
                                                                                                                                                                                                ' overwrite vPozicIgrok with its own p24c0.
                                                                                                                                                                                                Exit Sub
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                        End Select
                                                                                                                                                                    Next
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                    End Select
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                        End Select
                                                                                                End Select
                                                                                            Next
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                            End Select
                                                        End If
                                                End Select
                                            End If
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

End Class

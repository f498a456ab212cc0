' Searches the position tables held in myGlobalData for a chain of rows linked by shared values.
' On the first chain that passes every check, it writes one cell of that chain to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. The argument n selects the side: 2 walks
' the Igrok tables and 1 walks the Protivnik tables. Each step finds rows whose column 0 equals a
' value taken from the previous row. fCombo178 runs from a ...20 row through three ...15 rows to a
' ...24 row, and fCombo177 joins a ...20 row to one row each of the ...24, ...15 and ...27 tables.
' Neither method writes to the tables, so callers fill them first and read vFlag3 afterwards to
' learn whether vPozicIgrok was set.
Partial Public Class myPriv1
    ''' <summary>
    ''' Builds a five-row chain: a ...20 row (x, a), then ...15 row A keyed by x, then ...15 row B
    ''' keyed by a1 or d2, then ...15 row C keyed by a2 or d5, then a ...24 row keyed by a3 or d8.
    ''' The result is that last row's column 0 (j9). The loops nest in that order, so the first
    ''' matching chain in table order wins. If n is neither 1 nor 2, or if no chain passes, nothing
    ''' is written and vFlag3 is left as it was.
    ''' </summary>
    Private Sub fCombo178(ByVal n As Integer)
        Dim vPoz20 As Integer
        Dim vPoz15 As Integer
        Dim vPozDagger As Integer
        Dim vPozMPA As Integer
        Dim vPozMW As Integer
        ' These are declared at method scope, so they keep their values across loop iterations.
        ' Each one is assigned just before it is tested in the same iteration, so a stale value is
        ' never read.
        Dim s001 As Integer
        Dim s002 As Integer
        Dim s003 As Integer
        ' With n = 2 the search uses the Igrok tables and the loss-style predicates of f2.
        If n = 2 Then
            ' A count of 0 makes the range 0 To -1, so the loop body never runs and the method
            ' falls through without setting anything.
            For vPoz20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Only x (column 0) and a (column 1) feed later checks in this branch. x keys
                ' ...15 row A, and a is tested by itself.
                Dim x As Integer = myGlobalData.vPozicIgrok20(vPoz20, 0)
                Dim a As Integer = myGlobalData.vPozicIgrok20(vPoz20, 1)
                Dim d As Integer = myGlobalData.vPozicIgrok20(vPoz20, 3)
                Dim j As Integer = myGlobalData.vPozicIgrok20(vPoz20, 4)
                Dim m As Integer = myGlobalData.vPozicIgrok20(vPoz20, 5)
                ' VB's And does not short-circuit, so fPosRoundPos and fAdvantage_loss are both
                ' called on every row, even when the first one already fails.
                If myGlobalData.f2.fPosRoundPos(x, a) And Not myGlobalData.f2.fAdvantage_loss(a) Then
                    For vPoz15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' A Select Case with a single Case works as a filter here: only ...15 rows
                        ' whose column 0 equals x go on as row A.
                        Select Case myGlobalData.vPozicIgrok15(vPoz15, 0)
                            Case x
                                ' Row A fields: a1 (column 1) and d2 (column 2) are the two keys
                                ' for row B. j1 and j2 (columns 6 and 7) must both pass the loss
                                ' test. d3 (column 3) is kept for the distinctness checks further
                                ' in.
                                Dim d1 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 0)
                                Dim a1 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 1)
                                Dim d2 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 2)
                                Dim j1 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 6)
                                Dim j2 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 7)
                                Dim d3 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 3)
                                If Not myGlobalData.f2.fAdvantage_loss(j1) And Not myGlobalData.f2.fAdvantage_loss(j2) Then
                                    ' This is a second scan of the same ...15 table, looking for
                                    ' row B, whose column 0 must equal either a1 or d2. If a1 =
                                    ' d2, each row still matches only once.
                                    For vPozDagger = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        Select Case myGlobalData.vPozicIgrok15(vPozDagger, 0)
                                            Case a1, d2
                                                Dim d4 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 0)
                                                Dim a2 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 1)
                                                Dim d5 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 2)
                                                Dim j3 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 6)
                                                Dim j4 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 7)
                                                Dim d6 As Integer = myGlobalData.vPozicIgrok15(vPozDagger, 3)
                                                ' d6 <> d3 requires rows A and B to differ in column
                                                ' 3. This also stops row A from being reused as row
                                                ' B, because the same row always has the same column
                                                ' 3. For example, if x equals a1, row A itself
                                                ' matches Case a1 and is rejected here.
                                                If d6 <> d3 And Not myGlobalData.f2.fAdvantage_loss(j3) And Not myGlobalData.f2.fAdvantage_loss(j4) Then
                                                    ' Takes the other end of row A's pair. Case a1, d2
                                                    ' guarantees that d4 equals one of them, so exactly
                                                    ' one branch sets s001 and flag7 always ends at 1.
                                                    ' Example: a1 = 5, d2 = 9, row B column 0 = 9 gives
                                                    ' s001 = 5. If a1 = d2, the first branch wins.
                                                    Dim flag7 As Integer = 0
                                                    If flag7 = 0 AndAlso d4 = a1 Then
                                                        s001 = d2
                                                        flag7 = 1
                                                    End If
                                                    If flag7 = 0 AndAlso d4 = d2 Then
                                                        s001 = a1
                                                        flag7 = 1
                                                    End If
                                                    ' The unused end s001 is tested with
                                                    ' fAdvantage_loss_2, not with fAdvantage_loss as
                                                    ' every other value in this branch is.
                                                    If flag7 = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss_2(s001) Then
                                                        ' Third scan of the ...15 table, for row C, keyed by
                                                        ' row B's column 1 (a2) or column 2 (d5).
                                                        For vPozMPA = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                            Select Case myGlobalData.vPozicIgrok15(vPozMPA, 0)
                                                                Case a2, d5
                                                                    Dim d7 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 0)
                                                                    Dim a3 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 1)
                                                                    Dim d8 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 2)
                                                                    Dim j5 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 6)
                                                                    Dim j6 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 7)
                                                                    Dim d9 As Integer = myGlobalData.vPozicIgrok15(vPozMPA, 3)
                                                                    ' d9 must differ from both d3 and d6. By the same
                                                                    ' column-3 argument, this keeps row C distinct from
                                                                    ' rows A and B, so the three ...15 rows in a chain
                                                                    ' are always three different rows.
                                                                    If d9 <> d3 And d9 <> d6 And Not myGlobalData.f2.fAdvantage_loss(j5) And Not myGlobalData.f2.fAdvantage_loss(j6) Then
                                                                        ' Same other-end choice as for s001. Example: a2 =
                                                                        ' 4, d5 = 11, row C column 0 = 4 gives s002 = 11.
                                                                        ' Because the Case matched, flag5 always reaches 1
                                                                        ' here.
                                                                        Dim flag5 As Integer = 0
                                                                        If flag5 = 0 AndAlso d7 = a2 Then
                                                                            s002 = d5
                                                                            flag5 = 1
                                                                        End If
                                                                        If flag5 = 0 AndAlso d7 = d5 Then
                                                                            s002 = a2
                                                                            flag5 = 1
                                                                        End If
                                                                        If flag5 = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss(s002) Then
                                                                            ' The last link is a ...24 row whose column 0 equals
                                                                            ' a3 or d8. Its columns are read out of order: 1, 4
                                                                            ' and 5 are tested, 2 and 3 are compared, and 0 is
                                                                            ' the candidate result.
                                                                            For vPozMW = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                Select Case myGlobalData.vPozicIgrok24(vPozMW, 0)
                                                                                    Case a3, d8
                                                                                        Dim a4 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 1)
                                                                                        Dim d10 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 4)
                                                                                        Dim j7 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 5)
                                                                                        Dim d11 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 2)
                                                                                        Dim j8 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 3)
                                                                                        Dim j9 As Integer = myGlobalData.vPozicIgrok24(vPozMW, 0)
                                                                                        ' Both column 2 (d11) and column 3 (j8) of the ...24
                                                                                        ' row must differ from d6 and from d9. Columns 1, 4
                                                                                        ' and 5 must each pass fNotToLoseAdvantage with d11
                                                                                        ' and the fixed arguments -1 and 9. With
                                                                                        ' non-short-circuit And, all three calls run even
                                                                                        ' after an earlier term fails.
                                                                                        If d11 <> d6 And j8 <> d6 And d11 <> d9 And j8 <> d9 And myGlobalData.f2.fNotToLoseAdvantage(a4, d11, -1, 9) And myGlobalData.f2.fNotToLoseAdvantage(d10, d11, -1, 9) And myGlobalData.f2.fNotToLoseAdvantage(j7, d11, -1, 9) Then
                                                                                            ' s003 is the other end of row C's pair relative to
                                                                                            ' j9. Example: a3 = 6, d8 = 2, j9 = 2 gives s003 =
                                                                                            ' 6. Case a3, d8 guarantees the assignment.
                                                                                            Dim flag4 As Integer = 0
                                                                                            If flag4 = 0 AndAlso j9 = a3 Then
                                                                                                s003 = d8
                                                                                                flag4 = 1
                                                                                            End If
                                                                                            If flag4 = 0 AndAlso j9 = d8 Then
                                                                                                s003 = a3
                                                                                                flag4 = 1
                                                                                            End If
                                                                                            If flag4 = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss(s003) Then
                                                                                                ' And binds tighter than Or, so the bracket reads
                                                                                                ' (Igrok = "+" And Not
                                                                                                ' fCheck_DangerousCagesAtDagger(j9)) Or Igrok = "0".
                                                                                                ' With Igrok = "0", the danger result is computed
                                                                                                ' but ignored. With any value other than "+" or "0",
                                                                                                ' the bracket is False and no chain can succeed.
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(j9, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(j9) Or myGlobalData.Igrok = "0") Then
                                                                                                    ' The chosen position is j9, column 0 of the ...24
                                                                                                    ' row. Exit Sub stops every loop, so later rows are
                                                                                                    ' never examined once one chain succeeds.
                                                                                                    myGlobalData.vPozicIgrok = j9
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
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
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        ElseIf n = 1 Then
            ' With n = 1 the same chain shape is walked over the Protivnik tables.
            ' fAdvantage_prize_4Z takes the place of fAdvantage_loss throughout this branch.
            For vPoz20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                Dim x As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 0)
                Dim a As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 1)
                Dim d As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 3)
                Dim j As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 4)
                Dim m As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 5)
                ' fPosRoundPos is still required for x and a, but a is now rejected when
                ' fAdvantage_prize_4Z is true.
                If myGlobalData.f2.fPosRoundPos(x, a) And Not myGlobalData.f2.fAdvantage_prize_4Z(a) Then
                    For vPoz15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        Select Case myGlobalData.vPozicProtivnik15(vPoz15, 0)
                            Case x
                                Dim d1 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 0)
                                Dim a1 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 1)
                                Dim d2 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 2)
                                Dim j1 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 6)
                                Dim j2 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 7)
                                Dim d3 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 3)
                                ' Row A's columns 6 and 7 must both fail fAdvantage_prize_4Z,
                                ' mirroring the loss test in the n = 2 branch.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(j1) And Not myGlobalData.f2.fAdvantage_prize_4Z(j2) Then
                                    For vPozDagger = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        Select Case myGlobalData.vPozicProtivnik15(vPozDagger, 0)
                                            Case a1, d2
                                                Dim d4 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 0)
                                                Dim a2 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 1)
                                                Dim d5 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 2)
                                                Dim j3 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 6)
                                                Dim j4 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 7)
                                                Dim d6 As Integer = myGlobalData.vPozicProtivnik15(vPozDagger, 3)
                                                ' Same column-3 distinctness rule as for the Igrok
                                                ' tables, so rows A and B are different rows.
                                                If d6 <> d3 And Not myGlobalData.f2.fAdvantage_prize_4Z(j3) And Not myGlobalData.f2.fAdvantage_prize_4Z(j4) Then
                                                    Dim flag7 As Integer = 0
                                                    If flag7 = 0 AndAlso d4 = a1 Then
                                                        s001 = d2
                                                        flag7 = 1
                                                    End If
                                                    If flag7 = 0 AndAlso d4 = d2 Then
                                                        s001 = a1
                                                        flag7 = 1
                                                    End If
                                                    ' The first unused end is tested with the _2
                                                    ' variant, fAdvantage_prize_4Z_2, just as the n = 2
                                                    ' branch uses fAdvantage_loss_2 at this step.
                                                    If flag7 = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z_2(s001) Then
                                                        For vPozMPA = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                            Select Case myGlobalData.vPozicProtivnik15(vPozMPA, 0)
                                                                Case a2, d5
                                                                    Dim d7 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 0)
                                                                    Dim a3 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 1)
                                                                    Dim d8 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 2)
                                                                    Dim j5 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 6)
                                                                    Dim j6 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 7)
                                                                    Dim d9 As Integer = myGlobalData.vPozicProtivnik15(vPozMPA, 3)
                                                                    ' Row C must differ from rows A and B in column 3,
                                                                    ' and its columns 6 and 7 must fail
                                                                    ' fAdvantage_prize_4Z.
                                                                    If d9 <> d3 And d9 <> d6 And Not myGlobalData.f2.fAdvantage_prize_4Z(j5) And Not myGlobalData.f2.fAdvantage_prize_4Z(j6) Then
                                                                        Dim flag5 As Integer = 0
                                                                        If flag5 = 0 AndAlso d7 = a2 Then
                                                                            s002 = d5
                                                                            flag5 = 1
                                                                        End If
                                                                        If flag5 = 0 AndAlso d7 = d5 Then
                                                                            s002 = a2
                                                                            flag5 = 1
                                                                        End If
                                                                        If flag5 = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z(s002) Then
                                                                            For vPozMW = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                Select Case myGlobalData.vPozicProtivnik24(vPozMW, 0)
                                                                                    Case a3, d8
                                                                                        Dim a4 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 1)
                                                                                        Dim d10 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 4)
                                                                                        Dim j7 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 5)
                                                                                        Dim d11 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 2)
                                                                                        Dim j8 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 3)
                                                                                        Dim j9 As Integer = myGlobalData.vPozicProtivnik24(vPozMW, 0)
                                                                                        ' Here columns 1, 4 and 5 are each required to make
                                                                                        ' fAdvantage_prize false, where the n = 2 branch
                                                                                        ' required fNotToLoseAdvantage to be true. The
                                                                                        ' column-2 and column-3 distinctness tests are
                                                                                        ' unchanged.
                                                                                        If d11 <> d6 And j8 <> d6 And d11 <> d9 And j8 <> d9 And Not myGlobalData.f2.fAdvantage_prize(a4, d11, -1, 9) And Not myGlobalData.f2.fAdvantage_prize(d10, d11, -1, 9) And Not myGlobalData.f2.fAdvantage_prize(j7, d11, -1, 9) Then
                                                                                            Dim flag4 As Integer = 0
                                                                                            If flag4 = 0 AndAlso j9 = a3 Then
                                                                                                s003 = d8
                                                                                                flag4 = 1
                                                                                            End If
                                                                                            If flag4 = 0 AndAlso j9 = d8 Then
                                                                                                s003 = a3
                                                                                                flag4 = 1
                                                                                            End If
                                                                                            ' The last unused end, s003, must also fail
                                                                                            ' fAdvantage_prize_4Z before the candidate is
                                                                                            ' considered.
                                                                                            If flag4 = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z(s003) Then
                                                                                                ' The candidate must pass fCourseIsResolved_2 for n
                                                                                                ' = 1 and also for 2, so a Protivnik chain needs
                                                                                                ' both sides resolved. The final bracket still tests
                                                                                                ' Igrok, not Protivnik.
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(j9, n) And myGlobalData.f2.fCourseIsResolved_2(j9, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(j9) Or myGlobalData.Igrok = "0") Then
                                                                                                    ' Even when the Protivnik tables were searched, the
                                                                                                    ' result goes to vPozicIgrok, the same field the n =
                                                                                                    ' 2 branch sets.
                                                                                                    myGlobalData.vPozicIgrok = j9
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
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
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Joins four rows that all hang off one ...20 row. A ...24 row and a ...15 row must both have
    ''' column 0 = x, and a ...27 row is keyed by the ...15 row's column 1 or column 2. Three "other
    ''' end" values must then exist and pass the advantage tests. The result is x itself.
    ''' </summary>
    Private Sub fCombo177(ByVal n As Integer)
        Dim vPoz20 As Integer
        Dim vPoz15 As Integer
        Dim vPoz24 As Integer
        Dim vPoz27 As Integer
        ' These are method-level like the ones in fCombo178. s003 and s004 may hold values from an
        ' earlier iteration, but each is read only after its flag shows it was set in the current
        ' iteration.
        Dim s002 As Integer
        Dim s003 As Integer
        Dim s004 As Integer
        If n = 2 Then
            ' The Igrok branch runs only when Igrok is "0". Any other value makes n = 2 a no-op.
            If myGlobalData.Igrok = "0" Then
                For vPoz20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    Dim x As Integer = myGlobalData.vPozicIgrok20(vPoz20, 0)
                    Dim a As Integer = myGlobalData.vPozicIgrok20(vPoz20, 1)
                    Dim d As Integer = myGlobalData.vPozicIgrok20(vPoz20, 3)
                    Dim j As Integer = myGlobalData.vPozicIgrok20(vPoz20, 4)
                    Dim m As Integer = myGlobalData.vPozicIgrok20(vPoz20, 5)
                    ' Unlike fCombo178, no fPosRoundPos check is made here. The ...20 row only
                    ' needs a to fail fAdvantage_loss.
                    If Not myGlobalData.f2.fAdvantage_loss(a) Then
                        For vPoz24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            ' The ...24 row must share column 0 with the ...20 row. Its column 1
                            ' (a1) is matched later against the ...27 row, and columns 4 and 5
                            ' (d1, j1) are matched against a.
                            Select Case myGlobalData.vPozicIgrok24(vPoz24, 0)
                                Case x
                                    Dim a1 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 1)
                                    Dim d1 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 4)
                                    Dim j1 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 5)
                                    Dim d2 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 2)
                                    Dim j2 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 3)
                                    Dim j3 As Integer = myGlobalData.vPozicIgrok24(vPoz24, 0)
                                    ' This is a constant True, so every ...24 row keyed by x goes
                                    ' straight on to the ...15 scan.
                                    If True Then
                                        For vPoz15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            ' The ...15 row is also keyed by x, not by a value
                                            ' from the ...24 row, so both rows branch off the same
                                            ' x. The ...15 loop runs again for every matching
                                            ' ...24 row.
                                            Select Case myGlobalData.vPozicIgrok15(vPoz15, 0)
                                                Case x
                                                    Dim d3 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 0)
                                                    Dim a2 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 1)
                                                    Dim d4 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 2)
                                                    Dim j4 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 6)
                                                    Dim j5 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 7)
                                                    Dim d5 As Integer = myGlobalData.vPozicIgrok15(vPoz15, 3)
                                                    ' Columns 6 and 7 of the ...15 row must both fail
                                                    ' fAdvantage_loss.
                                                    If Not myGlobalData.f2.fAdvantage_loss(j4) And Not myGlobalData.f2.fAdvantage_loss(j5) Then
                                                        For vPoz27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                            ' The ...27 row's column 0 must equal the ...15
                                                            ' row's column 1 (a2) or column 2 (d4).
                                                            Select Case myGlobalData.vPozicIgrok27(vPoz27, 0)
                                                                Case a2, d4
                                                                    Dim d7 As Integer = myGlobalData.vPozicIgrok27(vPoz27, 0)
                                                                    Dim a3 As Integer = myGlobalData.vPozicIgrok27(vPoz27, 1)
                                                                    Dim d6 As Integer = myGlobalData.vPozicIgrok27(vPoz27, 2)
                                                                    Dim j6 As Integer = myGlobalData.vPozicIgrok27(vPoz27, 3)
                                                                    Dim j7 As Integer = myGlobalData.vPozicIgrok27(vPoz27, 4)
                                                                    If True Then
                                                                        ' Case a2, d4 guarantees that d7 equals one of them,
                                                                        ' so flag always becomes 1 and s002 is the other of
                                                                        ' the pair. Example: a2 = 3, d4 = 8, d7 = 3 gives
                                                                        ' s002 = 8.
                                                                        Dim flag As Integer = 0
                                                                        If flag = 0 AndAlso d7 = a2 Then
                                                                            s002 = d4
                                                                            flag = 1
                                                                        End If
                                                                        If flag = 0 AndAlso d7 = d4 Then
                                                                            s002 = a2
                                                                            flag = 1
                                                                        End If
                                                                        If flag = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss(s002) Then
                                                                            ' This pairing is not guaranteed. a1 from the ...24
                                                                            ' row must appear as the ...27 row's column 1 or
                                                                            ' column 2, or the row is skipped. Example: a1 = 7,
                                                                            ' a3 = 7, d6 = 12 gives s003 = 12. With a1 = 7, a3 =
                                                                            ' 5, d6 = 12, flag2 stays 0.
                                                                            Dim flag2 As Integer = 0
                                                                            If flag2 = 0 AndAlso a3 = a1 Then
                                                                                s003 = d6
                                                                                flag2 = 1
                                                                            End If
                                                                            If flag2 = 0 AndAlso d6 = a1 Then
                                                                                s003 = a3
                                                                                flag2 = 1
                                                                            End If
                                                                            If flag2 = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss(s003) Then
                                                                                ' This pairing is not guaranteed either. The ...20
                                                                                ' row's a must equal the ...24 row's column 4 (d1)
                                                                                ' or column 5 (j1), and s004 takes the other.
                                                                                ' Example: a = 2, d1 = 2, j1 = 9 gives s004 = 9.
                                                                                Dim flag3 As Integer = 0
                                                                                If flag3 = 0 AndAlso d1 = a Then
                                                                                    s004 = j1
                                                                                    flag3 = 1
                                                                                End If
                                                                                If flag3 = 0 AndAlso j1 = a Then
                                                                                    s004 = d1
                                                                                    flag3 = 1
                                                                                End If
                                                                                If flag3 = 1 AndAlso Not myGlobalData.f2.fAdvantage_loss(s004) Then
                                                                                    ' Because this branch runs only when Igrok is "0",
                                                                                    ' the bracket is always True. The condition reduces
                                                                                    ' to fCourseIsResolved_2(x, 2), although the danger
                                                                                    ' check is still evaluated.
                                                                                    If myGlobalData.f2.fCourseIsResolved_2(x, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(x) Or myGlobalData.Igrok = "0") Then
                                                                                        ' The chosen position is x, column 0 of the ...20
                                                                                        ' row. The first passing combination in loop order
                                                                                        ' is taken.
                                                                                        myGlobalData.vPozicIgrok = x
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        ElseIf n = 1 Then
            ' The Protivnik branch is gated on Protivnik being "0", not on Igrok.
            If myGlobalData.Protivnik = "0" Then
                For vPoz20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    Dim x As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 0)
                    Dim a As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 1)
                    Dim d As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 3)
                    Dim j As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 4)
                    Dim m As Integer = myGlobalData.vPozicProtivnik20(vPoz20, 5)
                    ' fAdvantage_prize_4Z replaces fAdvantage_loss for every value tested in this
                    ' branch, starting with a.
                    If Not myGlobalData.f2.fAdvantage_prize_4Z(a) Then
                        For vPoz24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            Select Case myGlobalData.vPozicProtivnik24(vPoz24, 0)
                                Case x
                                    Dim a1 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 1)
                                    Dim d1 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 4)
                                    Dim j1 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 5)
                                    Dim d2 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 2)
                                    Dim j2 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 3)
                                    Dim j3 As Integer = myGlobalData.vPozicProtivnik24(vPoz24, 0)
                                    If True Then
                                        For vPoz15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            Select Case myGlobalData.vPozicProtivnik15(vPoz15, 0)
                                                Case x
                                                    Dim d3 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 0)
                                                    Dim a2 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 1)
                                                    Dim d4 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 2)
                                                    Dim j4 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 6)
                                                    Dim j5 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 7)
                                                    Dim d5 As Integer = myGlobalData.vPozicProtivnik15(vPoz15, 3)
                                                    ' Columns 6 and 7 of the Protivnik ...15 row must
                                                    ' both fail fAdvantage_prize_4Z.
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(j4) And Not myGlobalData.f2.fAdvantage_prize_4Z(j5) Then
                                                        For vPoz27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                            Select Case myGlobalData.vPozicProtivnik27(vPoz27, 0)
                                                                Case a2, d4
                                                                    Dim d7 As Integer = myGlobalData.vPozicProtivnik27(vPoz27, 0)
                                                                    Dim a3 As Integer = myGlobalData.vPozicProtivnik27(vPoz27, 1)
                                                                    Dim d6 As Integer = myGlobalData.vPozicProtivnik27(vPoz27, 2)
                                                                    Dim j6 As Integer = myGlobalData.vPozicProtivnik27(vPoz27, 3)
                                                                    Dim j7 As Integer = myGlobalData.vPozicProtivnik27(vPoz27, 4)
                                                                    If True Then
                                                                        Dim flag As Integer = 0
                                                                        If flag = 0 AndAlso d7 = a2 Then
                                                                            s002 = d4
                                                                            flag = 1
                                                                        End If
                                                                        If flag = 0 AndAlso d7 = d4 Then
                                                                            s002 = a2
                                                                            flag = 1
                                                                        End If
                                                                        ' The other-end logic is the same as in the n = 2
                                                                        ' branch. Only the predicate applied to s002, s003
                                                                        ' and s004 changes.
                                                                        If flag = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z(s002) Then
                                                                            Dim flag2 As Integer = 0
                                                                            If flag2 = 0 AndAlso a3 = a1 Then
                                                                                s003 = d6
                                                                                flag2 = 1
                                                                            End If
                                                                            If flag2 = 0 AndAlso d6 = a1 Then
                                                                                s003 = a3
                                                                                flag2 = 1
                                                                            End If
                                                                            If flag2 = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z(s003) Then
                                                                                Dim flag3 As Integer = 0
                                                                                If flag3 = 0 AndAlso d1 = a Then
                                                                                    s004 = j1
                                                                                    flag3 = 1
                                                                                End If
                                                                                If flag3 = 0 AndAlso j1 = a Then
                                                                                    s004 = d1
                                                                                    flag3 = 1
                                                                                End If
                                                                                If flag3 = 1 AndAlso Not myGlobalData.f2.fAdvantage_prize_4Z(s004) Then
                                                                                    ' x must pass fCourseIsResolved_2 for both 1 and 2.
                                                                                    ' The bracket tests Igrok while the gate tested
                                                                                    ' Protivnik, so here the "+" arm can decide, and
                                                                                    ' fCheck_DangerousCagesAtDagger(x) must then be
                                                                                    ' false.
                                                                                    If myGlobalData.f2.fCourseIsResolved_2(x, n) And myGlobalData.f2.fCourseIsResolved_2(x, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(x) Or myGlobalData.Igrok = "0") Then
                                                                                        ' As in fCombo178, a Protivnik match is still
                                                                                        ' written to vPozicIgrok, and vFlag3 marks that a
                                                                                        ' value was chosen.
                                                                                        myGlobalData.vPozicIgrok = x
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        End If
    End Sub
End Class

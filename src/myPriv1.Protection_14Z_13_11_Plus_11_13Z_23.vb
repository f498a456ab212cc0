Partial Public Class myPriv1

    ''' <summary>
    ''' This routine runs only when Protivnik is "+". It joins rows of the tables 20, 24, 12, 27 and
    ''' 15 through shared squares, in the order given in the comments that follow. The first
    ''' combination that passes every test sets vPozicIgrok and vFlag3 and leaves the Sub at once,
    ''' so the order of the table rows decides which match wins. If nothing matches, both fields are
    ''' left untouched. Because the loops are nested, the work grows with the product of the table
    ''' row counts.
    ''' </summary>
    Private Sub fProtection_14Z_13_11_Plus_11_13Z_23_Plus_11_12_Plus_13Z_23_12_Plus_13Z_22_Plus_22_23Z_Plus_12_23Z_33()
    'проверка на 14Z-13-11+11-13Z-23+11-12+13Z-23-12+13Z-22+22-23Z+12-23Z-33
    '=K3.13Z-12.11/+K3.13Z-12.13Z/+K3.12-11.13Z/+K3.12-11.12/+K3.12-13Z.13Z/+K3.12-13Z.12/
        Dim squaresPlus1 As Integer
        ' squaresPlus1 to squaresPlus8 are shared by all nine nested loops. squaresPlus1 is
        ' rewritten at the head of each loop with column 0 of that loop's current row, so every
        ' picker reads the row of its own loop. squaresPlus2 and squaresPlus3 are set once for
        ' each accepted table-27 row and read later inside the first table-15 loop. No loop in
        ' between writes to them.
        Dim squaresPlus2 As Integer
        Dim squaresPlus3 As Integer
        Dim squaresPlus4 As Integer
        Dim squaresPlus5 As Integer
        Dim squaresPlus6 As Integer
        Dim squaresPlus7 As Integer
        Dim squaresPlus8 As Integer
        If Protivnik = "+" Then
            ' If the count is 0 the loop does not run and the Sub ends with nothing set. The count
            ' must not be larger than the first dimension of the array, or indexing throws.
            For a1 = 0 To vNumPozicProtivnik20 - 1
                ' square14Z is the anchor of the whole pattern: the first table-24 search and the
                ' table-12 search both accept only rows whose column 0 equals it. square11 is
                ' passed with it to fPosRoundPos in the first test below.
                Dim square14Z As Integer = vPozicProtivnik20(a1, 0)
                Dim square11 As Integer = vPozicProtivnik20(a1, 1)
                Dim square11Z As Integer = vPozicProtivnik20(a1, 3)
                Dim square12 As Integer = vPozicProtivnik20(a1, 4)
                Dim square13Z As Integer = vPozicProtivnik20(a1, 5)


'********  K3.13Z-12.11/
'*********************************
                If f2.fPosRoundPos(square14Z, square11) And f2.fAdvantage_prize_4Z(square11) = False Then
                    ' Any number of table-24 rows may start at the anchor. Each is tried in turn,
                    ' and only a complete match deeper down ends the search early.
                    For a2 = 0 To vNumPozicProtivnik24 - 1
                        squaresPlus1 = vPozicProtivnik24(a2, 0)
                        If squaresPlus1 = square14Z Then
                            ' In each table-24 row, columns 1, 4 and 5 are the squares tested with
                            ' fAdvantage_prize_4Z just below. Columns 2 and 3 (square13Z_ and
                            ' square13Z__) form a pair that the later table-27 and table-24 rows
                            ' are compared with. square12Z, column 1, is the value the Sub finally
                            ' returns.
                            Dim square12Z As Integer = vPozicProtivnik24(a2, 1)
                            Dim square12_ As Integer = vPozicProtivnik24(a2, 4)
                            Dim square12Z_ As Integer = vPozicProtivnik24(a2, 5)
                            Dim square13Z_ As Integer = vPozicProtivnik24(a2, 2)
                            Dim square13Z__ As Integer = vPozicProtivnik24(a2, 3)
                            Dim square14Z_ As Integer = vPozicProtivnik24(a2, 0)
                            ' All three calls run every time, since And does not short-circuit.
                            ' The block is entered only when each of them returns False.
                            If f2.fAdvantage_prize_4Z(square12Z) = False And f2.fAdvantage_prize_4Z(square12_) = False And f2.fAdvantage_prize_4Z(square12Z_) = False Then
                                ' The table-12 row must also start at square14Z, so the table-20,
                                ' table-24 and table-12 rows all meet at the anchor.
                                For a3 = 0 To vNumPozicProtivnik12 - 1
                                    squaresPlus1 = vPozicProtivnik12(a3, 0)
                                    If squaresPlus1 = square14Z Then
                                        ' square11_ repeats column 0, which the test above has
                                        ' just made equal to square14Z. Columns 1, 2 and 3 are the
                                        ' three candidate squares a table-27 row may start from,
                                        ' and columns 4 and 5 are tested next with
                                        ' fAdvantage_prize_4Z.
                                        Dim square11_ As Integer = vPozicProtivnik12(a3, 0)
                                        Dim square13Z1 As Integer = vPozicProtivnik12(a3, 1)
                                        Dim square13Z1_ As Integer = vPozicProtivnik12(a3, 2)
                                        Dim square12_1 As Integer = vPozicProtivnik12(a3, 3)
                                        Dim square12Z1_ As Integer = vPozicProtivnik12(a3, 4)
                                        Dim square11Z_ As Integer = vPozicProtivnik12(a3, 5)
                                        If f2.fAdvantage_prize_4Z(square12Z1_) = False And f2.fAdvantage_prize_4Z(square11Z_) = False Then
                                            ' A table-27 row is taken when its column 0 is any of
                                            ' the three table-12 candidates. That column stays in
                                            ' squaresPlus1 so the flag11 picker can tell which
                                            ' candidate was used.
                                            For a4 = 0 To vNumPozicProtivnik27 - 1
                                                squaresPlus1 = vPozicProtivnik27(a4, 0)
                                                If squaresPlus1 = square13Z1 Or squaresPlus1 = square13Z1_ Or squaresPlus1 = square12_1 Then
                                                    ' Columns 3 and 4 of the table-27 row (square12_11
                                                    ' and square12Z11_) form the pair that is compared
                                                    ' with the table-24 pair just below and that the
                                                    ' second table-24 row must match again. Columns 1
                                                    ' and 2 are the two squares the second table-15
                                                    ' search may start from.
                                                    Dim square12Z11 As Integer = vPozicProtivnik27(a4, 0)
                                                    Dim square11Z1 As Integer = vPozicProtivnik27(a4, 1)
                                                    Dim square13Z11 As Integer = vPozicProtivnik27(a4, 2)
                                                    Dim square12_11 As Integer = vPozicProtivnik27(a4, 3)
                                                    Dim square12Z11_ As Integer = vPozicProtivnik27(a4, 4)
                                                    ' The Then branch is empty on purpose. A table-27
                                                    ' row whose columns 3 and 4 equal columns 2 and 3 of
                                                    ' the table-24 row, in either order, is skipped.
                                                    ' Only the Else branch carries on.
                                                    If square12_11 = square13Z_ And square12Z11_ = square13Z__ Or square12_11 = square13Z__ And square12Z11_ = square13Z_ Then

                                                    Else '*********  K3.13Z-12.13Z/
                                                        '*********************************
                                                        If True Then
                                                            Dim flag11 As Integer
                                                            ' In Visual Basic, a variable declared with Dim but
                                                            ' no initializer inside a loop body keeps its value
                                                            ' from the previous pass. This reset is what gives
                                                            ' every table-27 row a fresh flag11. Without it, a 1
                                                            ' left from an earlier row would block all three
                                                            ' picker lines.
                                                            flag11 = 0
                                                            ' Example: candidates square13Z1 = 17, square13Z1_ =
                                                            ' 21, square12_1 = 26 and squaresPlus1 = 21. This
                                                            ' line fails, the next sets squaresPlus2 = 17 and
                                                            ' squaresPlus3 = 26, and the third is skipped
                                                            ' because flag11 is now 1. The flag keeps the first
                                                            ' assignment when two candidates are equal. The
                                                            ' table-27 row was accepted only if it started at a
                                                            ' candidate, so one of the three lines always fires.
                                                            If flag11 = 0 And squaresPlus1 = square13Z1 Then squaresPlus2 = square13Z1_ : squaresPlus3 = square12_1 : flag11 = 1
                                                            If flag11 = 0 And squaresPlus1 = square13Z1_ Then squaresPlus2 = square13Z1 : squaresPlus3 = square12_1 : flag11 = 1
                                                            If flag11 = 0 And squaresPlus1 = square12_1 Then squaresPlus2 = square13Z1 : squaresPlus3 = square13Z1_ : flag11 = 1
                                                            If flag11 = 1 Then
                                                                If True Then
                                                                    ' A second table-24 row is sought, this time
                                                                    ' starting at column 0 of the table-27 row instead
                                                                    ' of the anchor. The a5 loop reads the same table as
                                                                    ' the a2 loop but into its own variables, so the a2
                                                                    ' values stay available to every test below.
                                                                    For a5 = 0 To vNumPozicProtivnik24 - 1
                                                                        squaresPlus1 = vPozicProtivnik24(a5, 0)
                                                                        If squaresPlus1 = square12Z11 Then
                                                                            ' Column 1 is tested just below. Columns 4 and 5
                                                                            ' (square12_12 and square12Z12_) are kept for the
                                                                            ' flag9 picker in the innermost loop, and columns 2
                                                                            ' and 3 must equal the table-27 pair.
                                                                            Dim square12Z12 As Integer = vPozicProtivnik24(a5, 1)
                                                                            Dim square12_12 As Integer = vPozicProtivnik24(a5, 4)
                                                                            Dim square12Z12_ As Integer = vPozicProtivnik24(a5, 5)
                                                                            Dim square13Z12 As Integer = vPozicProtivnik24(a5, 2)
                                                                            Dim square13Z12_ As Integer = vPozicProtivnik24(a5, 3)
                                                                            Dim square14Z_1 As Integer = vPozicProtivnik24(a5, 0)
                                                                            ' Columns 2 and 3 of a table-24 row are compared as
                                                                            ' an unordered pair, both ways round, against the
                                                                            ' pair found in the table-27 row.
                                                                            If (square13Z12 = square12_11 And square13Z12_ = square12Z11_ Or square13Z12 = square12Z11_ And square13Z12_ = square12_11) And f2.fAdvantage_prize_4Z(square12Z12) = False Then
                                                                                ' The first table-15 row must start at one of the
                                                                                ' two table-12 candidates that the table-27 row did
                                                                                ' not start from.
                                                                                For a6 = 0 To vNumPozicProtivnik15 - 1
                                                                                    squaresPlus1 = vPozicProtivnik15(a6, 0)
                                                                                    If squaresPlus1 = squaresPlus2 Or squaresPlus1 = squaresPlus3 Then
                                                                                        ' Each table-15 row is read at columns 0, 1, 2, 3, 6
                                                                                        ' and 7. Columns 1 and 2 are the start squares
                                                                                        ' accepted by the third table-24 search. Column 3 is
                                                                                        ' the square that must stay apart from every pair in
                                                                                        ' the match, and columns 6 and 7 are tested with
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        Dim square12Z15 As Integer = vPozicProtivnik15(a6, 0)
                                                                                        Dim square11Z5 As Integer = vPozicProtivnik15(a6, 1)
                                                                                        Dim square13Z15 As Integer = vPozicProtivnik15(a6, 2)
                                                                                        Dim square13Z75 As Integer = vPozicProtivnik15(a6, 6)
                                                                                        Dim square12_15 As Integer = vPozicProtivnik15(a6, 7)
                                                                                        Dim square12_5 As Integer = vPozicProtivnik15(a6, 3)
                                                                                        ' Column 3 of this table-15 row must not be any
                                                                                        ' square the match has already used (the two
                                                                                        ' table-27 squares and the two table-24 squares).
                                                                                        ' Because And does not short-circuit, both f2 calls
                                                                                        ' run even when a comparison has already failed.
                                                                                        If square12_5 <> square12_11 And square12_5 <> square12Z11_ And square12_5 <> square13Z12 And square12_5 <> square13Z12_ And f2.fAdvantage_prize_4Z(square13Z75) = False And f2.fAdvantage_prize_4Z(square12_15) = False Then
                                                                                            '*********  K3.13Z-12.11/
                                                                                            '*********************************
                                                                                            Dim flag5 As Integer
                                                                                            ' The reset is needed here for the same reason as
                                                                                            ' flag11. Example: squaresPlus2 = 17, squaresPlus3 =
                                                                                            ' 26 and this row starts at 26. The first picker
                                                                                            ' line fails and the second sets squaresPlus4 = 17,
                                                                                            ' the last candidate left, which must then give
                                                                                            ' fAdvantage_prize_4Z False. The row was accepted
                                                                                            ' only when it started at one of the two, so one
                                                                                            ' line always fires.
                                                                                            flag5 = 0
                                                                                            If flag5 = 0 And squaresPlus1 = squaresPlus2 Then squaresPlus4 = squaresPlus3 : flag5 = 1
                                                                                            If flag5 = 0 And squaresPlus1 = squaresPlus3 Then squaresPlus4 = squaresPlus2 : flag5 = 1
                                                                                            If flag5 = 1 Then
                                                                                                If f2.fAdvantage_prize_4Z(squaresPlus4) = False Then
                                                                                                    ' The whole of table 15 is scanned again. A row
                                                                                                    ' qualifies by starting at column 1 or 2 of the
                                                                                                    ' table-27 row. If that row is the a6 row itself,
                                                                                                    ' its column 3 equals square12_5 and the test below
                                                                                                    ' rejects it.
                                                                                                    For a7 = 0 To vNumPozicProtivnik15 - 1
                                                                                                        squaresPlus1 = vPozicProtivnik15(a7, 0)
                                                                                                        If squaresPlus1 = square11Z1 Or squaresPlus1 = square13Z11 Then
                                                                                                            ' The layout is the same as in the a6 row: columns 1
                                                                                                            ' and 2 start the second table-27 search, column 3
                                                                                                            ' is kept apart, and columns 6 and 7 are tested.
                                                                                                            Dim square12Z16 As Integer = vPozicProtivnik15(a7, 0)
                                                                                                            Dim square11Z6 As Integer = vPozicProtivnik15(a7, 1)
                                                                                                            Dim square13Z16 As Integer = vPozicProtivnik15(a7, 2)
                                                                                                            Dim square13Z76 As Integer = vPozicProtivnik15(a7, 6)
                                                                                                            Dim square12_16 As Integer = vPozicProtivnik15(a7, 7)
                                                                                                            Dim square12_6 As Integer = vPozicProtivnik15(a7, 3)
                                                                                                            ' The growing list of inequalities keeps column 3 of
                                                                                                            ' this second table-15 row clear of every square the
                                                                                                            ' match has claimed so far, including square12_5
                                                                                                            ' from the a6 row.
                                                                                                            If square12_6 <> square13Z_ And square12_6 <> square13Z__ And square12_6 <> square12_11 And square12_6 <> square12Z11_ And square12_6 <> square13Z12 And square12_6 <> square13Z12_ And square12_6 <> square12_5 And f2.fAdvantage_prize_4Z(square13Z76) = False And f2.fAdvantage_prize_4Z(square12_16) = False Then
                                                                                                                '*********  K3.13Z-12.13Z/
                                                                                                                '*********************************
                                                                                                                Dim flag6 As Integer
                                                                                                                ' squaresPlus5 gets the table-27 start square this
                                                                                                                ' row did not use. Example: square11Z1 = 40,
                                                                                                                ' square13Z11 = 44 and the row starts at 44, so
                                                                                                                ' squaresPlus5 = 40, which must then give
                                                                                                                ' fAdvantage_prize_4Z False.
                                                                                                                flag6 = 0
                                                                                                                If flag6 = 0 And squaresPlus1 = square11Z1 Then squaresPlus5 = square13Z11 : flag6 = 1
                                                                                                                If flag6 = 0 And squaresPlus1 = square13Z11 Then squaresPlus5 = square11Z1 : flag6 = 1
                                                                                                                If flag6 = 1 Then
                                                                                                                    If f2.fAdvantage_prize_4Z(squaresPlus5) = False Then
                                                                                                                        ' A second table-27 row is sought, starting at
                                                                                                                        ' column 1 or 2 of the a7 table-15 row. Its columns
                                                                                                                        ' 3 and 4 are checked against all pairs used so far,
                                                                                                                        ' and they must then reappear in the third table-24
                                                                                                                        ' row.
                                                                                                                        For a8 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                            squaresPlus1 = vPozicProtivnik27(a8, 0)
                                                                                                                            If squaresPlus1 = square11Z6 Or squaresPlus1 = square13Z16 Then
                                                                                                                                ' Columns 1 and 2 (square11Z17 and square13Z17) are
                                                                                                                                ' tested with fAdvantage_prize_4Z in the Else branch
                                                                                                                                ' below. Columns 3 and 4 are the new pair.
                                                                                                                                Dim square12Z17 As Integer = vPozicProtivnik27(a8, 0)
                                                                                                                                Dim square11Z17 As Integer = vPozicProtivnik27(a8, 1)
                                                                                                                                Dim square13Z17 As Integer = vPozicProtivnik27(a8, 2)
                                                                                                                                Dim square12_17 As Integer = vPozicProtivnik27(a8, 3)
                                                                                                                                Dim square12Z17_ As Integer = vPozicProtivnik27(a8, 4)
                                                                                                                                ' And binds tighter than Or in Visual Basic, so the
                                                                                                                                ' condition is a list of pair matches. It is True
                                                                                                                                ' when (square12_17, square12Z17_) equals, in either
                                                                                                                                ' order, the first table-24 pair, the table-27 pair
                                                                                                                                ' from the a4 row, or the pair of the a5 table-24
                                                                                                                                ' row. Example: a pair of (30, 34) against a first
                                                                                                                                ' table-24 pair of (34, 30) meets the second
                                                                                                                                ' alternative, and the row is skipped. Work goes on
                                                                                                                                ' only in the Else branch.
                                                                                                                                If square12_17 = square13Z_ And square12Z17_ = square13Z__ Or square12_17 = square13Z__ And square12Z17_ = square13Z_ Or square12_17 = square12_11 And square12Z17_ = square12Z11_ Or square12_17 = square12Z11_ And square12Z17_ = square12_11 Or square12_17 = square12_11 And square12Z17_ = square12Z11_ Or square12_17 = square12Z11_ And square12Z17_ = square12_11 Or square12_17 = square13Z12 And square12Z17_ = square13Z12_ Or square12_17 = square13Z12_ And square12Z17_ = square13Z12 Or square12_17 = square13Z12 And square12Z17_ = square13Z12_ Or square12_17 = square13Z12_ And square12Z17_ = square13Z12 Then

                                                                                                                                Else
                                                                                                                                    ' Neither square of the table-27 pair may be column
                                                                                                                                    ' 3 of either table-15 row (square12_5 or
                                                                                                                                    ' square12_6).
                                                                                                                                    If square12_17 <> square12_5 And square12Z17_ <> square12_5 And square12_17 <> square12_6 And square12Z17_ <> square12_6 And f2.fAdvantage_prize_4Z(square13Z17) = False And f2.fAdvantage_prize_4Z(square11Z17) = False Then
                                                                                                                                        '*********  K3.12-11.13Z/
                                                                                                                                        '*********************************
                                                                                                                                        Dim flag7 As Integer
                                                                                                                                        ' The same picker pattern is used again:
                                                                                                                                        ' squaresPlus6 gets whichever of the a7 row's
                                                                                                                                        ' columns 1 and 2 the a8 row did not start from.
                                                                                                                                        ' Example: with columns 50 and 55 and the a8 row
                                                                                                                                        ' starting at 50, squaresPlus6 = 55, which must then
                                                                                                                                        ' give fAdvantage_prize_4Z False.
                                                                                                                                        flag7 = 0
                                                                                                                                        If flag7 = 0 And squaresPlus1 = square11Z6 Then squaresPlus6 = square13Z16 : flag7 = 1
                                                                                                                                        If flag7 = 0 And squaresPlus1 = square13Z16 Then squaresPlus6 = square11Z6 : flag7 = 1
                                                                                                                                        If flag7 = 1 Then
                                                                                                                                            If f2.fAdvantage_prize_4Z(squaresPlus6) = False Then
                                                                                                                                                ' A third table-24 search starts at column 1 or 2 of
                                                                                                                                                ' the a6 table-15 row, square11Z5 or square13Z15, so
                                                                                                                                                ' the pattern closes back onto the first table-15
                                                                                                                                                ' row.
                                                                                                                                                For a9 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                                    squaresPlus1 = vPozicProtivnik24(a9, 0)
                                                                                                                                                    If squaresPlus1 = square11Z5 Or squaresPlus1 = square13Z15 Then
                                                                                                                                                        ' Columns 1, 4 and 5 are the squares tested with
                                                                                                                                                        ' fAdvantage_prize_4Z in the test after next.
                                                                                                                                                        ' Columns 2 and 3 (square13Z18 and square13Z18_)
                                                                                                                                                        ' form the pair that both following tests check.
                                                                                                                                                        Dim square11_18 As Integer = vPozicProtivnik24(a9, 1)
                                                                                                                                                        Dim square12_18 As Integer = vPozicProtivnik24(a9, 4)
                                                                                                                                                        Dim square12Z18_ As Integer = vPozicProtivnik24(a9, 5)
                                                                                                                                                        Dim square13Z18 As Integer = vPozicProtivnik24(a9, 2)
                                                                                                                                                        Dim square13Z18_ As Integer = vPozicProtivnik24(a9, 3)
                                                                                                                                                        Dim square14Z_2 As Integer = vPozicProtivnik24(a9, 0)
                                                                                                                                                        ' This reads with the same precedence as the
                                                                                                                                                        ' table-27 test above. The row is skipped when its
                                                                                                                                                        ' pair repeats, in either order, the first table-24
                                                                                                                                                        ' pair, the a4 table-27 pair or the a5 table-24
                                                                                                                                                        ' pair. The a8 table-27 pair is not in this list,
                                                                                                                                                        ' because the next test requires it instead.
                                                                                                                                                        If square13Z18 = square13Z_ And square13Z18_ = square13Z__ Or square13Z18 = square13Z__ And square13Z18_ = square13Z_ Or square13Z18 = square12_11 And square13Z18_ = square12Z11_ Or square13Z18 = square12Z11_ And square13Z18_ = square12_11 Or square13Z18 = square12_11 And square13Z18_ = square12Z11_ Or square13Z18 = square12Z11_ And square13Z18_ = square12_11 Or square13Z18 = square13Z12 And square13Z18_ = square13Z12_ Or square13Z18 = square13Z12_ And square13Z18_ = square13Z12 Or square13Z18 = square13Z12 And square13Z18_ = square13Z12_ Or square13Z18 = square13Z12_ And square13Z18_ = square13Z12 Then

                                                                                                                                                        Else
                                                                                                                                                            ' The pair must equal the a8 table-27 pair in either
                                                                                                                                                            ' order, so the a8 and a9 rows share a pair the way
                                                                                                                                                            ' the a4 and a5 rows do. The parentheses group the
                                                                                                                                                            ' two alternatives before the And chain. Without
                                                                                                                                                            ' them, the table-15 and fAdvantage_prize_4Z tests
                                                                                                                                                            ' would bind only to the second alternative. Neither
                                                                                                                                                            ' square of the pair may be square12_5 or
                                                                                                                                                            ' square12_6.
                                                                                                                                                            If (square13Z18 = square12_17 And square13Z18_ = square12Z17_ Or square13Z18 = square12Z17_ And square13Z18_ = square12_17) And square13Z18 <> square12_5 And square13Z18_ <> square12_5 And square13Z18 <> square12_6 And square13Z18_ <> square12_6 And f2.fAdvantage_prize_4Z(square11_18) = False And f2.fAdvantage_prize_4Z(square12_18) = False And f2.fAdvantage_prize_4Z(square12Z18_) = False Then
                                                                                                                                                                '*********  K3.12-11.12/
                                                                                                                                                                '*********************************
                                                                                                                                                                Dim flag8 As Integer
                                                                                                                                                                ' The same reset and picker are used as before:
                                                                                                                                                                ' squaresPlus7 becomes whichever of square11Z5 and
                                                                                                                                                                ' square13Z15 this row did not start from. The a9
                                                                                                                                                                ' row was accepted only when it started at one of
                                                                                                                                                                ' them, so one of the two lines always fires.
                                                                                                                                                                flag8 = 0
                                                                                                                                                                If flag8 = 0 And squaresPlus1 = square11Z5 Then squaresPlus7 = square13Z15 : flag8 = 1
                                                                                                                                                                If flag8 = 0 And squaresPlus1 = square13Z15 Then squaresPlus7 = square11Z5 : flag8 = 1
                                                                                                                                                                If flag8 = 1 Then
                                                                                                                                                                    ' If True always enters, so once flag8 is 1, control
                                                                                                                                                                    ' goes straight to the flag9 picker.
                                                                                                                                                                    If True Then
                                                                                                                                                                        '*********  K3.12-11.13Z/
                                                                                                                                                                        '*********************************
                                                                                                                                                                        Dim flag9 As Integer
                                                                                                                                                                        ' The reset matters here as well. flag9 is declared
                                                                                                                                                                        ' without an initializer inside the a9 loop body and
                                                                                                                                                                        ' would otherwise keep a 1 from an earlier a9 row.
                                                                                                                                                                        flag9 = 0
                                                                                                                                                                        ' Unlike the earlier pickers, this one is not
                                                                                                                                                                        ' guaranteed to fire. It fires only if one of
                                                                                                                                                                        ' columns 4 and 5 of the a5 row equals column 0 of
                                                                                                                                                                        ' the a7 row, and the other of the pair goes into
                                                                                                                                                                        ' squaresPlus8. If neither matches, flag9 stays 0
                                                                                                                                                                        ' and the a9 loop simply goes on.
                                                                                                                                                                        If flag9 = 0 And square12_12 = square12Z16 Then squaresPlus8 = square12Z12_ : flag9 = 1
                                                                                                                                                                        ' Example: square12_12 = 60, square12Z12_ = 64 and
                                                                                                                                                                        ' square12Z16 = 64. The line above fails and this
                                                                                                                                                                        ' one sets squaresPlus8 = 60. With square12Z16 = 70,
                                                                                                                                                                        ' neither line fires.
                                                                                                                                                                        If flag9 = 0 And square12Z12_ = square12Z16 Then squaresPlus8 = square12_12 : flag9 = 1
                                                                                                                                                                        If flag9 = 1 Then
                                                                                                                                                                            ' If this test or the move check below fails,
                                                                                                                                                                            ' nothing is written and the a9 loop moves to its
                                                                                                                                                                            ' next row. Each outer loop then resumes where it
                                                                                                                                                                            ' stopped.
                                                                                                                                                                            If f2.fAdvantage_prize_4Z(squaresPlus8) = False Then
                                                                                                                                                                                ' The move check runs last, so fCourseIsResolved_2
                                                                                                                                                                                ' is called only for a fully matched pattern. The
                                                                                                                                                                                ' square that is returned is column 1 of the first
                                                                                                                                                                                ' table-24 row, not the anchor square14Z.
                                                                                                                                                                                If f2.fCourseIsResolved_2(square12Z, 2) Then
                                                                                                                                                                                    ' square12Z was read from the a2 table-24 row at the
                                                                                                                                                                                    ' second loop level, and no inner loop writes to it,
                                                                                                                                                                                    ' so the value returned belongs to the table-24 row
                                                                                                                                                                                    ' that started the match. The check just above
                                                                                                                                                                                    ' passes the literal 2, the same value fCombo125
                                                                                                                                                                                    ' forwards as n in its n = 2 branch.
                                                                                                                                                                                    vPozicIgrok = square12Z
                                                                                                                                                                                    ' Only the first match counts, because Exit Sub
                                                                                                                                                                                    ' leaves at once. vFlag3 is only ever set to 1 in
                                                                                                                                                                                    ' this file and never cleared, so a caller that
                                                                                                                                                                                    ' reads it must reset it first.
                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                    ' vPozicIgrok and vFlag3 are written together right
                                                                                                                                                                                    ' before this, and Exit Sub leaves all nine loops at
                                                                                                                                                                                    ' once, so this Sub never leaves only one of the two
                                                                                                                                                                                    ' fields set.
                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                Else

                                                                                                                                                                                End If
                                                                                                                                                                            Else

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
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                            End If

                                                                                                                        Next
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If

                                                                                                        End If

                                                                                                    Next
                                                                                                End If

                                                                                            Else

                                                                                            End If

                                                                                        End If

                                                                                    End If

                                                                                Next

                                                                            Else

                                                                            End If

                                                                        End If

                                                                    Next
                                                                Else

                                                                End If
                                                            End If

                                                        Else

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

            Next

        End If

    End Sub

    ''' <summary>
    ''' The parameter n picks the side. With n = 2 the Igrok tables are searched and tested with
    ''' fAdvantage_loss. With n = 1 the Protivnik tables are searched and tested with
    ''' fAdvantage_prize_4Z. Any other value of n does nothing. On the first hit the routine sets
    ''' vPozicIgrok and vFlag3 and exits.
    ''' </summary>
    Private Sub fCombo125(ByVal n As Integer)
        ' squaresPlus1 and squaresPlus3 first hold columns 4 and 5 of each a2 row. The flag1
        ' picker reads them before the a3 loop reuses squaresPlus1 for column 0. squaresPlus2 then
        ' holds the picked square.
        Dim squaresPlus1 As Integer
        Dim squaresPlus2 As Integer
        Dim squaresPlus3 As Integer
        ' The n = 2 branch needs Igrok = "+". It reads table 20 once and table 24 twice.
        If n = 2 Then
            If Igrok = "+" Then
                ' Each table-20 row gives the anchor square14Z, the square square11 that is tested
                ' first, and three squares (columns 3, 4 and 5) whose pairs the a2 row must not
                ' use.
                For a1 = 0 To vNumPozicIgrok20 - 1
                    Dim square14Z As Integer = vPozicIgrok20(a1, 0)
                    Dim square11 As Integer = vPozicIgrok20(a1, 1)
                    Dim square11Z As Integer = vPozicIgrok20(a1, 3)
                    Dim square12 As Integer = vPozicIgrok20(a1, 4)
                    Dim square13Z As Integer = vPozicIgrok20(a1, 5)
                    ' Because And does not short-circuit, every f2 call in these compound
                    ' conditions runs even after an earlier part has already failed.
                    If f2.fAdvantage_loss(square11) = False Then
                        ' Unlike the Sub above, a table-24 row is joined here through column 4 or
                        ' column 5, not column 0. Both are loaded before the test so the flag1
                        ' picker can use them.
                        For a2 = 0 To vNumPozicIgrok24 - 1
                            squaresPlus1 = vPozicIgrok24(a2, 4)
                            squaresPlus3 = vPozicIgrok24(a2, 5)
                            If square14Z = squaresPlus1 Or square14Z = squaresPlus3 Then
                                ' Column 0 of this row, square14Z_, becomes the start square of
                                ' the a3 search. Column 1 is tested with fAdvantage_loss, and
                                ' columns 2 and 3 are checked against the table-20 pairs.
                                Dim square12Z As Integer = vPozicIgrok24(a2, 1)
                                Dim square12_ As Integer = vPozicIgrok24(a2, 4)
                                Dim square12Z_ As Integer = vPozicIgrok24(a2, 5)
                                Dim square13Z_ As Integer = vPozicIgrok24(a2, 2)
                                Dim square13Z__ As Integer = vPozicIgrok24(a2, 3)
                                Dim square14Z_ As Integer = vPozicIgrok24(a2, 0)
                                ' The rows skipped here are those whose columns 2 and 3 form any
                                ' two of square11Z, square12 and square13Z, in either order. The
                                ' six alternatives are the three pairs, each written both ways.
                                ' Work continues only in the Else branch.
                                If square13Z_ = square11Z And square13Z__ = square12 Or square13Z_ = square12 And square13Z__ = square11Z Or square13Z_ = square12 And square13Z__ = square13Z Or square13Z_ = square13Z And square13Z__ = square12 Or square13Z_ = square11Z And square13Z__ = square13Z Or square13Z_ = square13Z And square13Z__ = square11Z Then

                                Else
                                    If f2.fAdvantage_loss(square12Z) = False Then
                                        Dim flag1 As Integer
                                        ' flag1 is reset each pass, since a Dim without an
                                        ' initializer in a loop body keeps its previous value.
                                        ' Example: columns 4 and 5 are 12 and 20 and the anchor is
                                        ' 20. The first picker line fails and the second sets
                                        ' squaresPlus2 = 12, the other square. If both columns
                                        ' equal the anchor, the first line fires and squaresPlus2
                                        ' is the anchor itself.
                                        flag1 = 0
                                        If flag1 = 0 And square14Z = squaresPlus1 Then squaresPlus2 = squaresPlus3 : flag1 = 1
                                        If flag1 = 0 And square14Z = squaresPlus3 Then squaresPlus2 = squaresPlus1 : flag1 = 1
                                        If flag1 = 1 Then
                                            ' The square beside the anchor in columns 4 and 5 must
                                            ' also give fAdvantage_loss False before the second
                                            ' table-24 scan.
                                            If f2.fAdvantage_loss(squaresPlus2) = False Then
                                                ' The whole of table 24 is scanned again for rows
                                                ' that start where the a2 row starts, which includes
                                                ' the a2 row itself.
                                                For a3 = 0 To vNumPozicIgrok24 - 1
                                                    squaresPlus1 = vPozicIgrok24(a3, 0)
                                                    If squaresPlus1 = square14Z_ Then
                                                        ' Columns 1, 4 and 5 of this second row are tested
                                                        ' together just below. Columns 2 and 3 are compared
                                                        ' with the a2 pair.
                                                        Dim square12Z1 As Integer = vPozicIgrok24(a3, 1)
                                                        Dim square12_1 As Integer = vPozicIgrok24(a3, 4)
                                                        Dim square12Z1_ As Integer = vPozicIgrok24(a3, 5)
                                                        Dim square13Z1 As Integer = vPozicIgrok24(a3, 2)
                                                        Dim square13Z1_ As Integer = vPozicIgrok24(a3, 3)
                                                        Dim square14Z_1 As Integer = vPozicIgrok24(a3, 0)
                                                        ' This row and the a2 row share column 0, so the a2
                                                        ' row itself always meets this test and is skipped.
                                                        ' Only a different table-24 row with a different
                                                        ' pair in columns 2 and 3 can continue.
                                                        If square13Z1 = square13Z_ And square13Z1_ = square13Z__ Or square13Z1 = square13Z__ And square13Z1_ = square13Z_ Then

                                                        Else
                                                            ' The three fAdvantage_loss calls all run, and the
                                                            ' block is entered only when each returns False.
                                                            If f2.fAdvantage_loss(square12Z1) = False And f2.fAdvantage_loss(square12_1) = False And f2.fAdvantage_loss(square12Z1_) = False Then
                                                                ' Inside this branch Igrok is "+", so the condition
                                                                ' comes down to two tests that must both pass:
                                                                ' fCourseIsResolved_2 for square14Z, and
                                                                ' fCheck_DangerousCagesAtDagger returning False.
                                                                If f2.fCourseIsResolved_2(square14Z, n) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(square14Z) = False Or Igrok = "0") Then
                                                                    ' With n = 2 the result is the table-20 anchor
                                                                    ' square14Z, the same square that
                                                                    ' fCourseIsResolved_2 and
                                                                    ' fCheck_DangerousCagesAtDagger were called with.
                                                                    ' Exit Sub ends the search on this first hit.
                                                                    vPozicIgrok = square14Z
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' This is a separate If, not an ElseIf, but since n is either 1 or 2 at most one branch
        ' runs.
        If n = 1 Then
            ' This branch follows the n = 2 search on the Protivnik tables, with three
            ' differences. fAdvantage_prize_4Z takes the place of fAdvantage_loss, the a2 row is
            ' not screened against the table-20 pairs, and no fCourseIsResolved_2 or
            ' fCheck_DangerousCagesAtDagger call is made before the result is set.
            If Protivnik = "+" Then
                For a1 = 0 To vNumPozicProtivnik20 - 1
                    Dim square14Z As Integer = vPozicProtivnik20(a1, 0)
                    Dim square11 As Integer = vPozicProtivnik20(a1, 1)
                    Dim square11Z As Integer = vPozicProtivnik20(a1, 3)
                    Dim square12 As Integer = vPozicProtivnik20(a1, 4)
                    Dim square13Z As Integer = vPozicProtivnik20(a1, 5)
                    If f2.fAdvantage_prize_4Z(square11) = False Then
                        For a2 = 0 To vNumPozicProtivnik24 - 1
                            ' As in the n = 2 branch, the table-24 row joins the anchor through
                            ' column 4 or column 5.
                            squaresPlus1 = vPozicProtivnik24(a2, 4)
                            squaresPlus3 = vPozicProtivnik24(a2, 5)
                            If square14Z = squaresPlus1 Or square14Z = squaresPlus3 Then
                                Dim square12Z As Integer = vPozicProtivnik24(a2, 1)
                                Dim square12_ As Integer = vPozicProtivnik24(a2, 4)
                                Dim square12Z_ As Integer = vPozicProtivnik24(a2, 5)
                                Dim square13Z_ As Integer = vPozicProtivnik24(a2, 2)
                                Dim square13Z__ As Integer = vPozicProtivnik24(a2, 3)
                                Dim square14Z_ As Integer = vPozicProtivnik24(a2, 0)
                                ' Column 1 of the a2 row is checked right after the column test.
                                ' This branch has no pair-exclusion step.
                                If f2.fAdvantage_prize_4Z(square12Z) = False Then
                                    Dim flag1 As Integer
                                    flag1 = 0
                                    ' flag1 is reset each pass for the same reason as above.
                                    ' Example: columns 4 and 5 are 33 and 41 and the anchor is 33.
                                    ' The first line sets squaresPlus2 = 41 and the second is
                                    ' skipped.
                                    If flag1 = 0 And square14Z = squaresPlus1 Then squaresPlus2 = squaresPlus3 : flag1 = 1
                                    If flag1 = 0 And square14Z = squaresPlus3 Then squaresPlus2 = squaresPlus1 : flag1 = 1
                                    If flag1 = 1 Then
                                        If f2.fAdvantage_prize_4Z(squaresPlus2) = False Then
                                            ' Table 24 is scanned again for rows starting at
                                            ' square14Z_, the start square of the a2 row. The a2
                                            ' row itself is found again and skipped by the next
                                            ' test.
                                            For a3 = 0 To vNumPozicProtivnik24 - 1
                                                squaresPlus1 = vPozicProtivnik24(a3, 0)
                                                If squaresPlus1 = square14Z_ Then
                                                    Dim square12Z1 As Integer = vPozicProtivnik24(a3, 1)
                                                    Dim square12_1 As Integer = vPozicProtivnik24(a3, 4)
                                                    Dim square12Z1_ As Integer = vPozicProtivnik24(a3, 5)
                                                    Dim square13Z1 As Integer = vPozicProtivnik24(a3, 2)
                                                    Dim square13Z1_ As Integer = vPozicProtivnik24(a3, 3)
                                                    Dim square14Z_1 As Integer = vPozicProtivnik24(a3, 0)
                                                    ' As in the n = 2 branch, the a2 row itself always
                                                    ' matches here and is skipped. A second row from the
                                                    ' same start square is required.
                                                    If square13Z1 = square13Z_ And square13Z1_ = square13Z__ Or square13Z1 = square13Z__ And square13Z1_ = square13Z_ Then

                                                    Else
                                                        ' All three calls run every time, and the result is
                                                        ' written only when each returns False.
                                                        If f2.fAdvantage_prize_4Z(square12Z1) = False And f2.fAdvantage_prize_4Z(square12_1) = False And f2.fAdvantage_prize_4Z(square12Z1_) = False Then
                                                            ' If True always enters, so the result follows at
                                                            ' once from the test above.
                                                            If True Then
                                                                ' On this side the result is column 0 of the a2 row,
                                                                ' square14Z_, and not the table-20 anchor that the n
                                                                ' = 2 branch returns. The first combination that
                                                                ' survives the tests is taken as it is.
                                                                vPozicIgrok = square14Z_
                                                                ' vFlag3 is set together with vPozicIgrok, and Exit
                                                                ' Sub leaves all three loops at once on the first
                                                                ' hit.
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

    End Sub

End Class

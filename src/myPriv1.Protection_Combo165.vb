Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a player piece d3 that sits in an opponent position and passes a chain of pairings
    ''' across vPozicIgrok24 and vPozicIgrok15, with fAdvantage_loss returning False for every cell
    ''' and cargo kind checked on the way. On success it writes d3 to myGlobalData.vPozicIgrok and
    ''' sets vFlag3; otherwise neither is touched. A count of 0 in any table makes its loop run zero
    ''' times.
    ''' </summary>
    Private Sub fProtection_Combo165()
        ' All locals are declared once at Sub scope, not inside the loops, so each keeps its last
        ' value from an earlier pass. This is why x16, x26, x28, x27, x29 and x30 each have a
        ' vFound flag that is cleared before its Select Case True, rather than being trusted as
        ' they stand. On each call every Integer here starts at 0.
        Dim i2, i5, i1, i15, i24, i14, i16, i25, i22 As Integer
        ' These hold row i2's fields and stay fixed for every inner pass of one i2 iteration, so
        ' the whole nested search asks one question about that row. The cell y2 keys the i22 loop.
        ' The pair z2, a3 is matched against row i1 and against y1. b3 and c3 feed the parameter
        ' case, and d3 is the piece written out at the end.
        Dim y2, z2, a3, b3, c3, d3 As Integer
        ' One opponent row's three columns. They are compared with d3 in the Select Case below and
        ' are read nowhere deeper in the chain.
        Dim x5, y5, c5 As Integer
        ' These hold the fields of row i1, a vPozicIgrok24 row with the same key as row i2. y1
        ' keys the i24 loop and the x27 pairing. z1 and a1 feed the x29 pairing near the end, so
        ' changing these column reads shifts both ends of the chain.
        Dim x1, y1, z1, a1, b1, c1, d1 As Integer
        ' Fields of row i15 in vPozicIgrok15. Only z15 and a15, the two cargo cells, are carried
        ' into the deeper loops. The cargo kinds b15 and c15 are tested once, at the i15 level.
        Dim x15, y15, z15, a15, b15, c15, d15 As Integer
        ' Fields of row i24. After the fAdvantage_loss test on y24, z24 and a24, none of them is
        ' read again, so row i24 acts only as a gate for the search below it.
        Dim x24, y24, z24, a24, b24, c24, d24 As Integer
        ' Fields of row i14. z14 and a14 key the i16 loop and supply x26, the same way z15 and a15
        ' key the i14 loop and supply x16.
        Dim y14, z14, a14, b14, c14, d14 As Integer
        ' Fields of row i16. z20 and a20 key the i25 loop and supply x28.
        Dim x20, y20, z20, a20, b20, c20, d20 As Integer
        ' Fields of row i25. y25 is checked as soon as the row is reached. d25, z25 and a25 are
        ' used only at the bottom of the chain: d25 must equal x27, and z25 or a25 must equal d3.
        Dim x25, y25, z25, a25, b25, c25, d25 As Integer
        ' Fields of row i22, which is keyed by y2. Only y22 goes to fAdvantage_loss, and d22 is
        ' used in the x29 pairing.
        Dim x22, y22, z22, a22, b22, c22, d22 As Integer
        ' Each of these holds the other value of a two-value pair once its partner has matched;
        ' the Select Case True blocks below set them.
        Dim x16, x26, x28, x27, x29, x30 As Integer
        ' Flags that pair with the x names on the line above. Each is 1 only when its Select Case
        ' True found a match on the current pass.
        Dim vFound16, vFound26, vFound28, vFound27, vFound29, vFound30 As Integer

        ' The outer loop tries each row of vPozicIgrok24 as a start, in index order from row 0, so
        ' the lowest passing index wins. With vNumPozicIgrok24 = 0 the bound is -1, no pass runs
        ' and the Sub returns with nothing changed.
        For i2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
            ' All vPozicIgrok24 reads in this Sub use the same column layout. Column 0 is the
            ' piece key, column 1 the cell, columns 2 and 3 a parameter pair, and columns 4 and 5
            ' a second-type pair.
            y2 = myGlobalData.vPozicIgrok24(i2, 1) 'клетка
            ' z2 and a3 are row i2's second-type pair. The first case on row i1 compares them with
            ' z1 and a1, and the x27 pairing compares them with y1.
            z2 = myGlobalData.vPozicIgrok24(i2, 4) 'второй тип клетки
            a3 = myGlobalData.vPozicIgrok24(i2, 5) 'товар второго типа
            ' b3 and c3, from columns 2 and 3, are the parameter pair. Only the parameter case on
            ' row i1 reads them.
            b3 = myGlobalData.vPozicIgrok24(i2, 2) 'Параметр клетки
            c3 = myGlobalData.vPozicIgrok24(i2, 3)
            ' d3 is column 0, the key that row i1, row i15 and the opponent rows are matched
            ' against first, and the value z25 or a25 must equal at the end.
            d3 = myGlobalData.vPozicIgrok24(i2, 0)

            ' The opponent rows serve only to test d3. Each matching row runs the full search
            ' below once more.
            For i5 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                ' Only columns 0 to 2 of vPozicProtivnik30 are read.
                x5 = myGlobalData.vPozicProtivnik30(i5, 0)
                y5 = myGlobalData.vPozicProtivnik30(i5, 1)
                c5 = myGlobalData.vPozicProtivnik30(i5, 2)

                ' Goes on when d3 equals any of the opponent row's three columns. If d3 is found
                ' in several opponent rows, the whole search below runs again for each with the
                ' same outcome, as nothing below reads x5, y5 or c5.
                Select Case d3
                    ' A comma list in a Case is met when d3 equals any listed value. One match is
                    ' enough for the body to run.
                    Case x5, y5, c5
                        ' Only rows whose key equals d3 go on, and this includes row i2 itself.
                        For i1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            ' Column 0 is compared with d3 before any other column is read, so a
                            ' row for another piece costs only this one read.
                            x1 = myGlobalData.vPozicIgrok24(i1, 0) ' игрока
                            If x1 = d3 Then
                                ' Because x1 = d3 at this point, d1 read below always holds d3 as
                                ' well.
                                y1 = myGlobalData.vPozicIgrok24(i1, 1) 'клетка
                                ' z1 and a1 are row i1's second-type pair. They are compared with
                                ' z2 and a3 here, and later with d22 for x29.
                                z1 = myGlobalData.vPozicIgrok24(i1, 4) 'второй тип клетки
                                a1 = myGlobalData.vPozicIgrok24(i1, 5) 'товар второго типа
                                ' b1 and c1 are row i1's parameter pair, compared with b3 and c3
                                ' in the second case.
                                b1 = myGlobalData.vPozicIgrok24(i1, 2) 'Параметр клетки
                                c1 = myGlobalData.vPozicIgrok24(i1, 3)
                                d1 = myGlobalData.vPozicIgrok24(i1, 0)
                                ' Select Case True tests each Case expression in order and runs
                                ' only the body of the first one that is True. When neither holds,
                                ' row i1 is dropped with no further reads.
                                Select Case True
                                    ' VB evaluates And before Or, so this reads (z1 = z2 And a1 =
                                    ' a3) Or (z1 = a3 And a1 = z2): the two second-type values
                                    ' match in either order. The empty body matters: Select Case
                                    ' True takes only the first true case, so such a row never
                                    ' reaches the parameter case below, even if its parameters
                                    ' also match. Row i2 itself has x1 = d3 and always matches
                                    ' here, so it is never paired with itself. Example: z2 = 3, a3
                                    ' = 8 against z1 = 8, a1 = 3 is skipped.
                                    Case z1 = z2 And a1 = a3 Or z1 = a3 And a1 = z2

                                    ' Reached only when the first case failed. The two parameters
                                    ' must match in either order. Example: b3 = 4, c3 = 9 passes
                                    ' with b1 = 9, c1 = 4.
                                    Case b1 = b3 And c1 = c3 Or b1 = c3 And c1 = b3

                                        ' Cargo rows keyed by piece d3. Both cargo kinds must give
                                        ' False from fAdvantage_loss.
                                        For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            ' The i15 scan starts again at row 0 for every row i1
                                            ' that passes the parameter case.
                                            x15 = myGlobalData.vPozicIgrok15(i15, 0) ' игрока
                                            If x15 = d3 Then

                                                ' Column 0 again, so y15 always equals d3 here.
                                                y15 = myGlobalData.vPozicIgrok15(i15, 0)
                                                ' z15 and a15 are this row's two cargo cells. The
                                                ' i14 loop looks for cargo rows keyed by either of
                                                ' them, and x16 is whichever one was not matched.
                                                z15 = myGlobalData.vPozicIgrok15(i15, 1) ' первая клетка груза
                                                a15 = myGlobalData.vPozicIgrok15(i15, 2) 'вторая клетка груза
                                                ' b15 and c15 come from columns 6 and 7. d15 below
                                                ' comes from column 3.
                                                b15 = myGlobalData.vPozicIgrok15(i15, 6) 'вид груза
                                                c15 = myGlobalData.vPozicIgrok15(i15, 7) 'вид груза
                                                d15 = myGlobalData.vPozicIgrok15(i15, 3)

                                                ' VB And does not short-circuit, so fAdvantage_loss
                                                ' is called with both b15 and c15 even when the
                                                ' first call already returns True. Comparing each
                                                ' result with False means any True drops row i15.
                                                If myGlobalData.f2.fAdvantage_loss(b15) = False And myGlobalData.f2.fAdvantage_loss(c15) = False Then

                                                    ' Rows of vPozicIgrok24 keyed by y1, the cell of row
                                                    ' i1. The row's cell and both second-type values
                                                    ' must all give False.
                                                    For i24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                        ' Row i24 is tied to row i1 by key: its column 0
                                                        ' must equal y1, the cell column of row i1. For
                                                        ' example, y1 = 21 keeps only rows whose key is 21.
                                                        x24 = myGlobalData.vPozicIgrok24(i24, 0)
                                                        If x24 = y1 Then
                                                            ' Row i24 follows the same column layout as row i2:
                                                            ' cell in column 1, second-type pair in columns 4
                                                            ' and 5.
                                                            y24 = myGlobalData.vPozicIgrok24(i24, 1)
                                                            z24 = myGlobalData.vPozicIgrok24(i24, 4)
                                                            a24 = myGlobalData.vPozicIgrok24(i24, 5)
                                                            b24 = myGlobalData.vPozicIgrok24(i24, 2)
                                                            c24 = myGlobalData.vPozicIgrok24(i24, 3)
                                                            d24 = myGlobalData.vPozicIgrok24(i24, 0)
                                                            ' All three calls run before the result is known.
                                                            ' Nothing from row i24 is read afterwards, so every
                                                            ' passing i24 row repeats the same i14 search with
                                                            ' the same outcome. What matters is only whether at
                                                            ' least one such row passes.
                                                            If myGlobalData.f2.fAdvantage_loss(y24) = False And myGlobalData.f2.fAdvantage_loss(z24) = False And myGlobalData.f2.fAdvantage_loss(a24) = False Then

                                                                ' The i14 loop scans all of vPozicIgrok15 again from
                                                                ' row 0. Row i15 itself can be matched when its key
                                                                ' equals one of its own cargo cells.
                                                                For i14 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                    ' x15 is reused here and overwritten. The i15 loop
                                                                    ' reads x15 afresh at the top of each pass, so its
                                                                    ' own test is not affected.
                                                                    x15 = myGlobalData.vPozicIgrok15(i14, 0)

                                                                    Select Case x15
                                                                        Case z15, a15
                                                                            ' Only cargo rows keyed by one of row i15's two
                                                                            ' cargo cells reach here.
                                                                            y14 = myGlobalData.vPozicIgrok15(i14, 0)
                                                                            ' z14 and a14 are the cargo cells of row i14. They
                                                                            ' key the i16 loop one level down.
                                                                            z14 = myGlobalData.vPozicIgrok15(i14, 1) ' первая клетка груза
                                                                            a14 = myGlobalData.vPozicIgrok15(i14, 2) 'вторая клетка груза
                                                                            b14 = myGlobalData.vPozicIgrok15(i14, 6) 'вид груза
                                                                            c14 = myGlobalData.vPozicIgrok15(i14, 7) 'вид груза
                                                                            d14 = myGlobalData.vPozicIgrok15(i14, 3)

                                                                            ' This is the same gate as for row i15. Both cargo
                                                                            ' kinds of row i14, from columns 6 and 7, must give
                                                                            ' False, and both calls always run.
                                                                            If myGlobalData.f2.fAdvantage_loss(b14) = False And myGlobalData.f2.fAdvantage_loss(c14) = False Then
                                                                                ' Reset on every pass so an earlier 1 cannot let a
                                                                                ' stale x16 through. Case z15, a15 above already
                                                                                ' limits x15 to one of the two cargo cells, so one
                                                                                ' case always sets it.
                                                                                vFound16 = 0
                                                                                Select Case True
                                                                                    ' x16 is the other cargo cell of row i15. Example:
                                                                                    ' z15 = 12, a15 = 17, x15 = 17 gives x16 = 12. If
                                                                                    ' z15 = a15, the first case wins and x16 is that
                                                                                    ' same cell.
                                                                                    Case x15 = z15
                                                                                        x16 = a15
                                                                                        vFound16 = 1
                                                                                    Case x15 = a15
                                                                                        x16 = z15
                                                                                        vFound16 = 1
                                                                                End Select
                                                                                If vFound16 = 1 Then
                                                                                    ' A Boolean Select with only Case False. True drops
                                                                                    ' this row and the loop moves on.
                                                                                    Select Case myGlobalData.f2.fAdvantage_loss(x16)
                                                                                        ' The body of Case False holds the whole rest of the
                                                                                        ' chain. When x16 gives True, no deeper loop runs
                                                                                        ' for this i14 row.
                                                                                        Case False

                                                                                            ' The i16 scan restarts at row 0 for each passing
                                                                                            ' i14 row. The nested loops multiply: each level
                                                                                            ' rescans a full table for every row that passed the
                                                                                            ' level above.
                                                                                            For i16 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                ' Cargo rows keyed by either cargo cell of row i14;
                                                                                                ' both their cargo kinds must give False.
                                                                                                x20 = myGlobalData.vPozicIgrok15(i16, 0) ' алгоритм для крепостного крестьянина

                                                                                                Select Case x20
                                                                                                    ' Rows keyed by either cargo cell of row i14 reach
                                                                                                    ' the body. If z14 equals a14, that single value is
                                                                                                    ' enough to match.
                                                                                                    Case z14, a14
                                                                                                        ' Column 0 again, so y20 equals x20, which here is
                                                                                                        ' z14 or a14.
                                                                                                        y20 = myGlobalData.vPozicIgrok15(i16, 0)
                                                                                                        z20 = myGlobalData.vPozicIgrok15(i16, 1) ' первая клетка груза
                                                                                                        a20 = myGlobalData.vPozicIgrok15(i16, 2) 'вторая клетка груза
                                                                                                        b20 = myGlobalData.vPozicIgrok15(i16, 6) 'вид груза
                                                                                                        c20 = myGlobalData.vPozicIgrok15(i16, 7) 'вид груза
                                                                                                        d20 = myGlobalData.vPozicIgrok15(i16, 3)

                                                                                                        ' Both cargo kinds of row i16 must give False. And
                                                                                                        ' evaluates both calls even when the first returns
                                                                                                        ' True.
                                                                                                        If myGlobalData.f2.fAdvantage_loss(b20) = False And myGlobalData.f2.fAdvantage_loss(c20) = False Then
                                                                                                            ' Same pattern one level down. x26 is the cargo cell
                                                                                                            ' of row i14 that x20 did not match, and the reset
                                                                                                            ' keeps an earlier pass's 1 from counting.
                                                                                                            vFound26 = 0
                                                                                                            Select Case True
                                                                                                                Case x20 = z14
                                                                                                                    x26 = a14
                                                                                                                    vFound26 = 1
                                                                                                                Case x20 = a14
                                                                                                                    x26 = z14
                                                                                                                    vFound26 = 1
                                                                                                            End Select
                                                                                                            If vFound26 = 1 Then
                                                                                                                ' The cargo cell of row i14 not used to reach row
                                                                                                                ' i16 must also give False. For example, z14 = 30,
                                                                                                                ' a14 = 33 and x20 = 33 give x26 = 30, and then
                                                                                                                ' fAdvantage_loss(30) must be False.
                                                                                                                Select Case myGlobalData.f2.fAdvantage_loss(x26)
                                                                                                                    Case False

                                                                                                                        ' Rows of vPozicIgrok24 keyed by either cargo cell
                                                                                                                        ' of row i16.
                                                                                                                        For i25 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                            ' The key of row i25 must be one of the two cargo
                                                                                                                            ' cells of row i16. Here the search switches from
                                                                                                                            ' vPozicIgrok15 back to vPozicIgrok24.
                                                                                                                            x25 = myGlobalData.vPozicIgrok24(i25, 0)
                                                                                                                            Select Case x25
                                                                                                                                ' If z20 equals a20, a row keyed by that value
                                                                                                                                ' matches, and x28 below becomes that same value.
                                                                                                                                Case z20, a20
                                                                                                                                    ' Same column layout as rows i2 and i1: y25 is the
                                                                                                                                    ' cell, z25 and a25 the second-type pair, b25 and
                                                                                                                                    ' c25 the parameters, and d25 the key.
                                                                                                                                    y25 = myGlobalData.vPozicIgrok24(i25, 1)
                                                                                                                                    z25 = myGlobalData.vPozicIgrok24(i25, 4)
                                                                                                                                    a25 = myGlobalData.vPozicIgrok24(i25, 5)
                                                                                                                                    b25 = myGlobalData.vPozicIgrok24(i25, 2)
                                                                                                                                    c25 = myGlobalData.vPozicIgrok24(i25, 3)
                                                                                                                                    ' d25 and x25 both read column 0, so d25 is z20 or
                                                                                                                                    ' a20 here.
                                                                                                                                    d25 = myGlobalData.vPozicIgrok24(i25, 0)
                                                                                                                                    ' At this point only the cell y25 of row i25 goes to
                                                                                                                                    ' fAdvantage_loss.
                                                                                                                                    Select Case myGlobalData.f2.fAdvantage_loss(y25)
                                                                                                                                        Case False
                                                                                                                                            ' x28 is the cargo cell of row i16 other than the
                                                                                                                                            ' one row i25 is keyed by. Only y25 is checked
                                                                                                                                            ' above; z25 and a25 are used at the end of the
                                                                                                                                            ' chain.
                                                                                                                                            vFound28 = 0
                                                                                                                                            ' For example, z20 = 40, a20 = 44 and x25 = 40 give
                                                                                                                                            ' x28 = 44.
                                                                                                                                            Select Case True
                                                                                                                                                Case x25 = z20
                                                                                                                                                    x28 = a20
                                                                                                                                                    vFound28 = 1
                                                                                                                                                Case x25 = a20
                                                                                                                                                    x28 = z20
                                                                                                                                                    vFound28 = 1
                                                                                                                                            End Select
                                                                                                                                            If vFound28 = 1 Then
                                                                                                                                                ' The i22 loop runs only when x28 gives False.
                                                                                                                                                Select Case myGlobalData.f2.fAdvantage_loss(x28)
                                                                                                                                                    Case False

                                                                                                                                                        ' Rows keyed by y2, the cell of the starting row i2.
                                                                                                                                                        ' Only the cell y22 is checked; d22 is used in the
                                                                                                                                                        ' x29 pairing.
                                                                                                                                                        For i22 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                                                            ' For each passing i25 row, the i22 loop restarts at
                                                                                                                                                            ' row 0.
                                                                                                                                                            x22 = myGlobalData.vPozicIgrok24(i22, 0)

                                                                                                                                                            ' x22 = y2 ties this row to the starting row's cell,
                                                                                                                                                            ' just as row i24 was tied to row i1's cell y1.
                                                                                                                                                            If x22 = y2 Then
                                                                                                                                                                y22 = myGlobalData.vPozicIgrok24(i22, 1)
                                                                                                                                                                z22 = myGlobalData.vPozicIgrok24(i22, 4)
                                                                                                                                                                a22 = myGlobalData.vPozicIgrok24(i22, 5)
                                                                                                                                                                b22 = myGlobalData.vPozicIgrok24(i22, 2)
                                                                                                                                                                c22 = myGlobalData.vPozicIgrok24(i22, 3)
                                                                                                                                                                d22 = myGlobalData.vPozicIgrok24(i22, 0)
                                                                                                                                                                ' y22 is the only column of row i22 that goes to
                                                                                                                                                                ' fAdvantage_loss.
                                                                                                                                                                Select Case myGlobalData.f2.fAdvantage_loss(y22)
                                                                                                                                                                    Case False
                                                                                                                                                                        ' Unlike the earlier pairings, neither case may hold
                                                                                                                                                                        ' here. x27 is set only when y1, the cell of row i1,
                                                                                                                                                                        ' equals z2 or a3 of row i2; otherwise this i22 row
                                                                                                                                                                        ' ends. The reset keeps a 1 from an earlier pass
                                                                                                                                                                        ' from counting. x27 is the other of the two values.
                                                                                                                                                                        ' Example: z2 = 5, a3 = 9, y1 = 5 gives x27 = 9.
                                                                                                                                                                        vFound27 = 0
                                                                                                                                                                        ' The x27 pairing reads only z2, a3 and y1, none of
                                                                                                                                                                        ' them from row i22, so it gives the same result on
                                                                                                                                                                        ' every i22 pass. The same is true of x29, since d22
                                                                                                                                                                        ' always equals y2. Between i22 passes, only y22
                                                                                                                                                                        ' differs.
                                                                                                                                                                        Select Case True
                                                                                                                                                                            Case z2 = y1
                                                                                                                                                                                x27 = a3
                                                                                                                                                                                vFound27 = 1
                                                                                                                                                                            Case a3 = y1
                                                                                                                                                                                x27 = z2
                                                                                                                                                                                vFound27 = 1
                                                                                                                                                                        End Select

                                                                                                                                                                        ' When y1 is neither z2 nor a3, no i22 row can pass,
                                                                                                                                                                        ' but the loop still runs to its end.
                                                                                                                                                                        If vFound27 = 1 Then
                                                                                                                                                                            ' The other value x27 must give False before it is
                                                                                                                                                                            ' compared with d25.
                                                                                                                                                                            Select Case myGlobalData.f2.fAdvantage_loss(x27)
                                                                                                                                                                                Case False

                                                                                                                                                                                    ' x27 must equal d25, the key of row i25, which is
                                                                                                                                                                                    ' z20 or a20 by Case z20, a20 above. So the value
                                                                                                                                                                                    ' reached from row i2 must be a cargo cell of row
                                                                                                                                                                                    ' i16.
                                                                                                                                                                                    Select Case x27
                                                                                                                                                                                        ' For example, z20 = 40, a20 = 44 and x25 = 44 give
                                                                                                                                                                                        ' d25 = 44. With x27 = 44 this case holds. With x27
                                                                                                                                                                                        ' = 40 it fails, even though 40 is the other cargo
                                                                                                                                                                                        ' cell, because d25 is tied to the particular row
                                                                                                                                                                                        ' i25.
                                                                                                                                                                                        Case d25
                                                                                                                                                                                            ' d22 equals y2 here because x22 = y2. This asks
                                                                                                                                                                                            ' whether a second-type value of row i1 equals the
                                                                                                                                                                                            ' cell of row i2; x29 is the other value. Example:
                                                                                                                                                                                            ' y2 = 14, z1 = 14, a1 = 6 gives x29 = 6.
                                                                                                                                                                                            vFound29 = 0
                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                Case z1 = d22
                                                                                                                                                                                                    x29 = a1
                                                                                                                                                                                                    vFound29 = 1
                                                                                                                                                                                                Case a1 = d22
                                                                                                                                                                                                    x29 = z1
                                                                                                                                                                                                    vFound29 = 1
                                                                                                                                                                                            End Select
                                                                                                                                                                                            If vFound29 = 1 Then
                                                                                                                                                                                                ' The second-type value of row i1 other than the one
                                                                                                                                                                                                ' equal to y2 must give False.
                                                                                                                                                                                                Select Case myGlobalData.f2.fAdvantage_loss(x29)
                                                                                                                                                                                                    Case False
                                                                                                                                                                                                        ' Closes the chain back at the start. One of row
                                                                                                                                                                                                        ' i25's second-type values must be d3 itself; x30 is
                                                                                                                                                                                                        ' the other, and it must also give False.
                                                                                                                                                                                                        vFound30 = 0
                                                                                                                                                                                                        Select Case True
                                                                                                                                                                                                            ' For example, z25 = 7, a25 = 11 and d3 = 7 give x30
                                                                                                                                                                                                            ' = 11. If both z25 and a25 equal d3, the first case
                                                                                                                                                                                                            ' wins and x30 is d3.
                                                                                                                                                                                                            Case z25 = d3
                                                                                                                                                                                                                x30 = a25
                                                                                                                                                                                                                vFound30 = 1
                                                                                                                                                                                                            Case a25 = d3
                                                                                                                                                                                                                x30 = z25
                                                                                                                                                                                                                vFound30 = 1
                                                                                                                                                                                                        End Select
                                                                                                                                                                                                        If vFound30 = 1 Then
                                                                                                                                                                                                            Select Case myGlobalData.f2.fAdvantage_loss(x30)
                                                                                                                                                                                                                ' Reaching this body means every fAdvantage_loss
                                                                                                                                                                                                                ' test on the chain gave False. That covers the
                                                                                                                                                                                                                ' cargo kinds of rows i15, i14 and i16, the three
                                                                                                                                                                                                                ' values of row i24, the cells x16, x26, y25, x28
                                                                                                                                                                                                                ' and y22, and the paired values x27, x29 and x30.
                                                                                                                                                                                                                Case False

                                                                                                                                                                                                                    ' Inside the brackets And binds before Or. For Igrok
                                                                                                                                                                                                                    ' "+" the piece passes only when
                                                                                                                                                                                                                    ' fCheck_DangerousCagesAtDagger returns False. For
                                                                                                                                                                                                                    ' Igrok "0" there is no danger check. Any other
                                                                                                                                                                                                                    ' Igrok value never passes. And and Or do not
                                                                                                                                                                                                                    ' short-circuit, so
                                                                                                                                                                                                                    ' fCheck_DangerousCagesAtDagger(d3) is still called
                                                                                                                                                                                                                    ' when Igrok is "0", and fCourseIsResolved_2 is
                                                                                                                                                                                                                    ' called on every pass.
                                                                                                                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(d3, myGlobalData.n) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(d3) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                                                                        ' vPozicIgrok receives the piece key d3 from column
                                                                                                                                                                                                                        ' 0 of row i2. None of the cells found along the
                                                                                                                                                                                                                        ' chain is stored, so a caller learns which piece
                                                                                                                                                                                                                        ' passed but not the route.
                                                                                                                                                                                                                        myGlobalData.vPozicIgrok = d3
                                                                                                                                                                                                                        ' This is the only place vFlag3 is assigned. Every
                                                                                                                                                                                                                        ' other way out of the Sub leaves it as it was.
                                                                                                                                                                                                                        vFlag3 = 1

                                                                                                                                                                                                                        ' The first chain that passes wins. Earlier rows of
                                                                                                                                                                                                                        ' vPozicIgrok24 for i2, then earlier rows in each
                                                                                                                                                                                                                        ' inner loop, take priority, and nothing later in
                                                                                                                                                                                                                        ' the scan is looked at.
                                                                                                                                                                                                                        Exit Sub
                                                                                                                                                                                                                    End If

                                                                                                                                                                                                            End Select
                                                                                                                                                                                                        End If
                                                                                                                                                                                                End Select
                                                                                                                                                                                            End If
                                                                                                                                                                                    End Select

                                                                                                                                                                            End Select
                                                                                                                                                                        End If
                                                                                                                                                                End Select

                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                End Select
                                                                                                                                            End If
                                                                                                                                    End Select
                                                                                                                            End Select
                                                                                                                        Next
                                                                                                                End Select
                                                                                                            End If
                                                                                                        End If
                                                                                                End Select
                                                                                            Next
                                                                                    End Select
                                                                                End If
                                                                            End If
                                                                    End Select

                                                                Next

                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                End Select
                            End If
                        Next
                End Select

            Next
        Next


    End Sub

End Class

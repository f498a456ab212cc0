Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a chain of eight linked rows, a to h, across the position tables of one
    ''' side. n = 2 uses the Igrok tables and n = 1 uses the Protivnik tables. Each step scans a
    ''' table for rows whose column 0 equals a position or neighbour taken from an earlier step.
    ''' Values passed to the f2 checks veto the candidate that carries them. The first chain
    ''' that passes every test writes its start position aPos to vPozicIgrok, sets vFlag3 to 1
    ''' and returns. If no chain qualifies, or n is neither 1 nor 2, nothing is written and both
    ''' fields keep their previous values.
    ''' </summary>
    Private Sub fCombo132(ByVal n As Integer)
        ' i1 to i8 are the scan indexes for the eight chain levels, a through h, one for each
        ' nested For loop. Each level keeps its own index, so a deeper loop can run to its end and
        ' the loop around it then carries on from its own next row. Both branches reuse the same
        ' eight variables. This works because n picks at most one branch per call.
        Dim i1 As Integer
        Dim i2 As Integer
        ' i3 walks the 15 table for c, while i5 and i6 later walk that same table for e and f.
        ' Each level has its own counter, so finishing an inner scan never moves the position of
        ' an outer one.
        Dim i3 As Integer
        ' i4 walks the same 27 table as i1, and i7 walks it again inside i4. Three separate
        ' indexes over one table are needed. If i1 were shared with i4, the a scan would resume
        ' from whatever row the d scan stopped on, and a candidates would be skipped or repeated.
        Dim i4 As Integer
        ' i5 and i6 both scan the 15 table, and the f loop sits inside the e loop. After f runs
        ' out, the e scan has to continue from its own row. A shared counter would leave it at the
        ' last row f visited.
        Dim i5 As Integer
        Dim i6 As Integer
        Dim i7 As Integer
        ' i8 is the only index that walks the 12 table. That table is read only at the innermost
        ' level, for h.
        Dim i8 As Integer
        ' j holds column 0 of the row that the most recently entered loop is visiting. Inside a
        ' matched Case, j equals that row's key. So at the fl1, fl2, fl3 and fl4 steps, j is the
        ' same number as cPos, ePos, gPos and hPos respectively, and the code compares j there
        ' instead of those copies.
        Dim j As Integer

        ' The a values come from one row of the 27 table. They stay fixed while the deeper loops
        ' run, because nothing below the a reads assigns them again. aPos is the value reported on
        ' success. aN1 and aN2 key the c scan. aC1 and aC2 form the cell pair that the b, c, d, e
        ' and g steps test against.
        Dim aPos As Integer
        Dim aN1 As Integer
        Dim aN2 As Integer
        Dim aC1 As Integer
        Dim aC2 As Integer

        ' The b values come from the 24 table, whose layout differs from the 27 table. Column 1
        ' feeds bP, columns 2 and 3 hold the cell pair, and columns 4 and 5 feed bK and bL. bK and
        ' bL only pass through the veto. bP is also carried down to the fl8 step, where it has to
        ' show up again among e's A values.
        Dim bP As Integer
        Dim bK As Integer
        Dim bL As Integer
        Dim bC1 As Integer
        Dim bC2 As Integer
        ' bId is copied from column 0 only after Case aPos has matched, so whenever it is set it
        ' equals aPos and j.
        Dim bId As Integer

        ' The c values come from the 15 table. Columns 0 to 2 give the key and two neighbours,
        ' column 3 gives a single cell rather than a pair, and columns 6 and 7 give the two A
        ' values. This routine does not read columns 4 and 5 of that table.
        Dim cPos As Integer
        Dim cN1 As Integer
        Dim cN2 As Integer
        Dim cA1 As Integer
        Dim cA2 As Integer
        Dim cC As Integer
        ' cOther is not a table column, and neither are dOther, eOther, gOther, gRest, eRest,
        ' hOther, hLast, rest1 or rest2. Each one is derived by an fl step. Each is read only
        ' after that step's flag has been set to 1 in the same pass, so a value left over from an
        ' earlier candidate never decides anything.
        Dim cOther As Integer

        ' The d values come from the 27 table again, keyed by cPos, so dPos always equals cPos.
        ' dN1 and dN2 are used only at the fl6 step. That step needs one of them to equal hOther
        ' and screens the other one as dOther.
        Dim dPos As Integer
        Dim dN1 As Integer
        Dim dN2 As Integer
        Dim dC1 As Integer
        Dim dC2 As Integer
        Dim dOther As Integer

        ' The e values come from the 15 table, keyed by either of c's neighbours. ePos keys the f
        ' scan, eN1 and eN2 key the h scan, and eC joins the cells that f must avoid. eA1 and eA2
        ' wait until the fl8 step, which produces eRest from them.
        Dim ePos As Integer
        Dim eN1 As Integer
        Dim eN2 As Integer
        Dim eA1 As Integer
        Dim eA2 As Integer
        Dim eC As Integer
        Dim eOther As Integer
        Dim eRest As Integer

        ' The f values come from the 15 table, keyed by ePos, so fPos always equals ePos. fN1 and
        ' fN2 key the g scan. fC is one of the two single cells that g's pair has to avoid.
        Dim fPos As Integer
        Dim fN1 As Integer
        Dim fN2 As Integer
        Dim fA1 As Integer
        Dim fA2 As Integer
        Dim fC As Integer

        ' The g values come from the 27 table, keyed by either of f's neighbours, so gPos equals
        ' fN1 or fN2. gN1 and gN2 are matched against h's leftover neighbours at the fl7 step,
        ' which produces gRest.
        Dim gPos As Integer
        Dim gN1 As Integer
        Dim gN2 As Integer
        Dim gC1 As Integer
        Dim gC2 As Integer
        Dim gOther As Integer
        Dim gRest As Integer

        ' The h values come from the 12 table, keyed by either of e's neighbours. An h row has
        ' three neighbours instead of two, so a single row can be tied to both c and g: one
        ' neighbour must equal cPos, and another must equal one of g's neighbours. hOther, the e
        ' neighbour that did not select h, ties h to d.
        Dim hPos As Integer
        Dim hN1 As Integer
        Dim hN2 As Integer
        Dim hN3 As Integer
        Dim hA1 As Integer
        Dim hA2 As Integer
        Dim hOther As Integer
        Dim hLast As Integer

        ' rest1 and rest2 hold the two neighbours of h that remain after one has been matched to
        ' cPos at the fl5 step. The fl7 step then needs one of them to be a neighbour of g.
        Dim rest1 As Integer
        Dim rest2 As Integer

        ' fl1 to fl8 are found flags, one for each pairing step. Each is set to 0 just before its
        ' tests and becomes 1 only when a test matched and filled in the derived value. Without
        ' that reset, a 1 left by an earlier candidate would let the next candidate through
        ' without a match of its own.
        Dim fl1 As Integer
        Dim fl2 As Integer
        Dim fl3 As Integer
        Dim fl4 As Integer
        Dim fl5 As Integer
        Dim fl6 As Integer
        Dim fl7 As Integer
        Dim fl8 As Integer

        ' This is the player branch. Every veto here uses f2.fAdvantage_loss, and a True
        ' result for any screened value rejects the candidate. Each vNum count must not exceed
        ' the first dimension of its array, or the indexing throws. A count of 0 makes its
        ' loop run zero times, and the routine then returns without writing anything.
        If n = 2 Then
            ' Candidates for a are taken in row order, and the first complete chain ends the
            ' routine. So when several rows qualify, the row order of vPozicIgrok27 decides
            ' which position is chosen. Columns are read as: 0 the position, 1 and 2 its
            ' neighbours, 3 and 4 its cell pair.
            For i1 = 0 To vNumPozicIgrok27 - 1
                ' a is read without any test, so every row of the table becomes an a candidate in
                ' turn. The only screen aPos itself ever meets is the fCourseIsResolved_2 test at
                ' the very end. A row whose aPos fails that test still goes through the full
                ' search below it first.
                aPos = vPozicIgrok27(i1, 0)
                aN1 = vPozicIgrok27(i1, 1)
                aN2 = vPozicIgrok27(i1, 2)
                aC1 = vPozicIgrok27(i1, 3)
                aC2 = vPozicIgrok27(i1, 4)
                ' If True always enters, so every a row goes straight to the b scan with no
                ' condition of its own.
                If True Then
                    ' A Select Case with a single Case acts as a filter here: only rows keyed
                    ' by aPos become b. Every deeper level rescans its whole table for each
                    ' candidate above it. The cost therefore grows with the table lengths
                    ' times the number of matches at each level.
                    For i2 = 0 To vNumPozicIgrok24 - 1
                        ' j is shared by every loop level. Each fl block below reads j right
                        ' after its own Select Case and before the next loop down reassigns
                        ' it. A block moved past a deeper loop would see that loop's last key
                        ' instead.
                        j = vPozicIgrok24(i2, 0)
                        ' A row whose key is not aPos falls through End Select to Next. Nothing
                        ' changes except j and i2.
                        Select Case j
                            Case aPos
                                ' bP comes from column 1. Apart from the cell pair, it is the only
                                ' b value used below this level: the fl8 step requires it to equal
                                ' one of e's A values.
                                bP = vPozicIgrok24(i2, 1)
                                bK = vPozicIgrok24(i2, 4)
                                bL = vPozicIgrok24(i2, 5)
                                ' In the 24 table the b cell pair sits in columns 2 and 3, one
                                ' column earlier than a's pair in the 27 table. Reading columns 3
                                ' and 4 here, as for a, would pair bC2 with bK.
                                bC1 = vPozicIgrok24(i2, 2)
                                bC2 = vPozicIgrok24(i2, 3)
                                ' Case aPos has matched, so this copy always equals aPos and j.
                                bId = vPozicIgrok24(i2, 0)
                                ' The label 111 sits on the Next of the i2 loop. This GoTo
                                ' drops only the current b row, and the scan continues with
                                ' the next row of vPozicIgrok24. Pairs are compared without
                                ' regard to order, so cells (3, 8) and (8, 3) count as the
                                ' same pair.
                                If (bC1 = aC1 And bC2 = aC2) Or (bC1 = aC2 And bC2 = aC1) Then GoTo 111
                                ' All three b values, from columns 1, 4 and 5, must pass
                                ' fAdvantage_loss. A single True discards this b row and
                                ' everything that would be built on it.
                                If Not f2.fAdvantage_loss(bP) And _
                                   Not f2.fAdvantage_loss(bK) And _
                                   Not f2.fAdvantage_loss(bL) Then

                                    ' c is any row of vPozicIgrok15 keyed by either of a's
                                    ' neighbours. When aN1 equals aN2, a row still matches
                                    ' only once, because Select Case stops at the first
                                    ' matching expression.
                                    For i3 = 0 To vNumPozicIgrok15 - 1
                                        ' The c scan starts again at row 0 for every surviving b
                                        ' row, so one c row can be tried with many b rows. No
                                        ' record of tried combinations is kept, and each one is
                                        ' checked afresh.
                                        j = vPozicIgrok15(i3, 0)
                                        Select Case j
                                            Case aN1, aN2
                                                ' cPos equals j here, which is aN1 or aN2. It
                                                ' becomes the key of the d scan, and at the fl5 step
                                                ' one of h's neighbours has to match it.
                                                cPos = vPozicIgrok15(i3, 0)
                                                cN1 = vPozicIgrok15(i3, 1)
                                                cN2 = vPozicIgrok15(i3, 2)
                                                cA1 = vPozicIgrok15(i3, 6)
                                                cA2 = vPozicIgrok15(i3, 7)
                                                ' Worked example for the filter below: take a pair
                                                ' (3, 8) and b pair (4, 6). A c row with cC = 6 is
                                                ' rejected because 6 is bC2. One with cC = 12 goes
                                                ' on to the checks on cA1 and cA2. Since And does
                                                ' not short-circuit, both fAdvantage_loss calls
                                                ' still run for the rejected row.
                                                cC = vPozicIgrok15(i3, 3)

                                                ' c's cell must not reuse any cell of a's pair or
                                                ' b's pair. c's two A values, from columns 6 and 7,
                                                ' must both pass.
                                                If cC <> aC1 And cC <> aC2 And cC <> bC1 And cC <> bC2 And _
                                                   Not f2.fAdvantage_loss(cA1) And Not f2.fAdvantage_loss(cA2) Then

                                                    ' cOther is the neighbour of a that did not select
                                                    ' this c row. Case matched aN1 or aN2, so one of the
                                                    ' two branches always sets fl1. aN1 is tested first.
                                                    ' With aN1 = 5, aN2 = 9 and j = 9, cOther = 5. If
                                                    ' aN1 equals aN2, cOther equals j itself.
                                                    fl1 = 0
                                                    ' The first test always runs, because fl1 was
                                                    ' cleared just above. The guard only matters for the
                                                    ' second test, which runs only when this one missed.
                                                    ' That makes the two assignments to cOther mutually
                                                    ' exclusive.
                                                    If fl1 = 0 Then
                                                        If j = aN1 Then
                                                            cOther = aN2
                                                            fl1 = 1
                                                        End If
                                                    End If
                                                    ' Example: aN1 = 5, aN2 = 9 and a c row keyed 9. The
                                                    ' first test misses, so this one runs and sets
                                                    ' cOther = 5, which is then screened below.
                                                    If fl1 = 0 Then
                                                        If j = aN2 Then
                                                            cOther = aN1
                                                            fl1 = 1
                                                        End If
                                                    End If

                                                    If fl1 = 1 Then
                                                        ' Rejecting here drops the c row before any deeper
                                                        ' table is scanned for it, which keeps the search
                                                        ' from expanding dead branches.
                                                        If Not f2.fAdvantage_loss(cOther) Then

                                                            ' d is a row of vPozicIgrok27 keyed by cPos. It has
                                                            ' the same shape as a, so it is read with the same
                                                            ' columns.
                                                            For i4 = 0 To vNumPozicIgrok27 - 1
                                                                ' If cPos happens to equal aPos, the a row itself is
                                                                ' among the rows visited here. The pair test below
                                                                ' rejects it because its pair equals a's, so only
                                                                ' other rows with that key can become d.
                                                                j = vPozicIgrok27(i4, 0)
                                                                Select Case j
                                                                    Case cPos
                                                                        ' dPos always equals cPos. The later steps use d's
                                                                        ' neighbours and cell pair.
                                                                        dPos = vPozicIgrok27(i4, 0)
                                                                        dN1 = vPozicIgrok27(i4, 1)
                                                                        dN2 = vPozicIgrok27(i4, 2)
                                                                        dC1 = vPozicIgrok27(i4, 3)
                                                                        ' Worked example for the two tests below: a pair (3,
                                                                        ' 8), b pair (4, 6), cC = 12. A d pair (6, 4) is
                                                                        ' skipped as b's pair reversed. (3, 6) passes the
                                                                        ' pair test, since it shares only single cells, and
                                                                        ' also passes the cC test. (12, 15) passes the pair
                                                                        ' test but fails the next one because 12 is cC.
                                                                        dC2 = vPozicIgrok27(i4, 4)

                                                                        ' The label 222 sits on the Next of the i4 loop. A d
                                                                        ' row whose cell pair repeats a's pair or b's pair,
                                                                        ' in either order, is skipped. The other rows keyed
                                                                        ' by cPos are still tried.
                                                                        If (dC1 = aC1 And dC2 = aC2) Or (dC1 = aC2 And dC2 = aC1) Or _
                                                                           (dC1 = bC1 And dC2 = bC2) Or (dC1 = bC2 And dC2 = bC1) Or _
                                                                           (dC1 = bC1 And dC2 = bC2) Or (dC1 = bC2 And dC2 = bC1) Then GoTo 222

                                                                        ' Neither of d's cells may equal c's cell. Together
                                                                        ' with the pair test above, this keeps d's pair from
                                                                        ' overlapping the cells already used by a, b and c.
                                                                        If dC1 <> cC And dC2 <> cC Then

                                                                            ' e rows come from vPozicIgrok15 and are keyed by
                                                                            ' cN1 or cN2, the neighbours recorded on c.
                                                                            For i5 = 0 To vNumPozicIgrok15 - 1
                                                                                ' The e scan is keyed by c's neighbours, not by
                                                                                ' anything from d. At this point d contributes only
                                                                                ' its cells. Its neighbours dN1 and dN2 are not
                                                                                ' consulted until an h row is found.
                                                                                j = vPozicIgrok15(i5, 0)
                                                                                Select Case j
                                                                                    Case cN1, cN2
                                                                                        ' ePos equals j, which is cN1 or cN2. It keys the f
                                                                                        ' scan below.
                                                                                        ePos = vPozicIgrok15(i5, 0)
                                                                                        ' eN1 and eN2 key the h scan. Whichever one does not
                                                                                        ' select an h row becomes hOther there, and hOther
                                                                                        ' must then equal one of d's neighbours.
                                                                                        eN1 = vPozicIgrok15(i5, 1)
                                                                                        eN2 = vPozicIgrok15(i5, 2)
                                                                                        eA1 = vPozicIgrok15(i5, 6)
                                                                                        eA2 = vPozicIgrok15(i5, 7)
                                                                                        ' Worked example for the cell filter below: with a's
                                                                                        ' 3 and 8, b's 4 and 6, cC = 12 and d's 5 and 15
                                                                                        ' already collected, an e row with eC = 15 is
                                                                                        ' rejected. One with eC = 9 passes.
                                                                                        eC = vPozicIgrok15(i5, 3)

                                                                                        ' eC must differ from all seven cells collected so
                                                                                        ' far: a's pair, b's pair, cC and d's pair. This
                                                                                        ' keeps the chain from reusing a cell up to e.
                                                                                        If eC <> aC1 And eC <> aC2 And eC <> bC1 And eC <> bC2 And _
                                                                                           eC <> cC And eC <> dC1 And eC <> dC2 Then

                                                                                            ' eOther is the neighbour of c that did not select
                                                                                            ' e. cN1 is tested first, so when cN1 equals cN2,
                                                                                            ' eOther equals j.
                                                                                            fl2 = 0
                                                                                            ' Example: cN1 = 2, cN2 = 10 and an e row keyed 10.
                                                                                            ' This test misses, the next one sets eOther = 2,
                                                                                            ' and 2 is what gets screened.
                                                                                            If fl2 = 0 Then
                                                                                                If j = cN1 Then
                                                                                                    eOther = cN2
                                                                                                    fl2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If fl2 = 0 Then
                                                                                                If j = cN2 Then
                                                                                                    eOther = cN1
                                                                                                    fl2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If fl2 = 1 Then
                                                                                                ' Only eOther is screened at this point. e's A
                                                                                                ' values are left for the fl8 step, where bP has to
                                                                                                ' be one of them.
                                                                                                If Not f2.fAdvantage_loss(eOther) Then

                                                                                                    ' f rows are keyed by ePos itself, not by e's
                                                                                                    ' neighbours. So this scan revisits the row picked
                                                                                                    ' as e along with any other rows sharing that key.
                                                                                                    For i6 = 0 To vNumPozicIgrok15 - 1
                                                                                                        ' The f scan runs once for each surviving e row, and
                                                                                                        ' always over the whole 15 table. If k rows carry
                                                                                                        ' the key ePos, at most k - 1 of them can become f,
                                                                                                        ' because the e row itself, and any other row with
                                                                                                        ' the same cell, fails the fC <> eC test.
                                                                                                        j = vPozicIgrok15(i6, 0)
                                                                                                        Select Case j
                                                                                                            Case ePos
                                                                                                                ' fPos equals ePos. What sets f apart from e is its
                                                                                                                ' cell, its neighbours fN1 and fN2 (which key the g
                                                                                                                ' scan), and its A values.
                                                                                                                fPos = vPozicIgrok15(i6, 0)
                                                                                                                fN1 = vPozicIgrok15(i6, 1)
                                                                                                                fN2 = vPozicIgrok15(i6, 2)
                                                                                                                fA1 = vPozicIgrok15(i6, 6)
                                                                                                                fA2 = vPozicIgrok15(i6, 7)
                                                                                                                ' Worked example for the filter below: b pair (4,
                                                                                                                ' 6), cC = 12, d pair (5, 15), eC = 9. An f row with
                                                                                                                ' fC = 9 is rejected, whether it is the e row or
                                                                                                                ' another row with that cell. An f row with fC = 7
                                                                                                                ' goes on to the fA1 and fA2 checks.
                                                                                                                fC = vPozicIgrok15(i6, 3)

                                                                                                                ' fC must differ from eC, and the scan above also
                                                                                                                ' visits the row chosen as e, since that row carries
                                                                                                                ' the same key ePos. So that row can never serve as
                                                                                                                ' f. f has to be another row of the table keyed by
                                                                                                                ' ePos that carries a different cell. Both of f's A
                                                                                                                ' values must pass as well.
                                                                                                                If fC <> bC1 And fC <> bC2 And fC <> cC And fC <> dC1 And fC <> dC2 And fC <> eC And _
                                                                                                                   Not f2.fAdvantage_loss(fA1) And Not f2.fAdvantage_loss(fA2) Then

                                                                                                                    ' g rows come from vPozicIgrok27 and are keyed by
                                                                                                                    ' fN1 or fN2. A g row is read with the same columns
                                                                                                                    ' as a and d.
                                                                                                                    For i7 = 0 To vNumPozicIgrok27 - 1
                                                                                                                        ' g keys come from f's neighbours and are looked up
                                                                                                                        ' in the same 27 table that gave a and d. So the a
                                                                                                                        ' row or the d row can show up here as g when its
                                                                                                                        ' key equals fN1 or fN2. The pair test below then
                                                                                                                        ' rejects it, because its pair matches its own.
                                                                                                                        j = vPozicIgrok27(i7, 0)
                                                                                                                        Select Case j
                                                                                                                            Case fN1, fN2
                                                                                                                                ' gPos equals j, which is fN1 or fN2. gN1 and gN2
                                                                                                                                ' are kept for the fl7 step, and gC1 and gC2 go to
                                                                                                                                ' the cell tests below.
                                                                                                                                gPos = vPozicIgrok27(i7, 0)
                                                                                                                                gN1 = vPozicIgrok27(i7, 1)
                                                                                                                                gN2 = vPozicIgrok27(i7, 2)
                                                                                                                                gC1 = vPozicIgrok27(i7, 3)
                                                                                                                                ' Worked example for the tests below: a pair (3, 8),
                                                                                                                                ' b pair (4, 6), d pair (5, 15), cC = 12, fC = 7. A
                                                                                                                                ' g pair (15, 5) is skipped as d's pair reversed.
                                                                                                                                ' (3, 4) passes both the pair test and the cell
                                                                                                                                ' test. (7, 2) passes the pair test but fails the
                                                                                                                                ' cell test because 7 is fC.
                                                                                                                                gC2 = vPozicIgrok27(i7, 4)

                                                                                                                                ' The label 333 sits on the Next of the i7 loop. A g
                                                                                                                                ' row is dropped when its cell pair repeats the pair
                                                                                                                                ' of a, b or d in either order. The remaining rows
                                                                                                                                ' keyed by fN1 or fN2 are still tried.
                                                                                                                                If (gC1 = aC1 And gC2 = aC2) Or (gC1 = aC2 And gC2 = aC1) Or _
                                                                                                                                   (gC1 = bC1 And gC2 = bC2) Or (gC1 = bC2 And gC2 = bC1) Or _
                                                                                                                                   (gC1 = bC1 And gC2 = bC2) Or (gC1 = bC2 And gC2 = bC1) Or _
                                                                                                                                   (gC1 = dC1 And gC2 = dC2) Or (gC1 = dC2 And gC2 = dC1) Or _
                                                                                                                                   (gC1 = dC1 And gC2 = dC2) Or (gC1 = dC2 And gC2 = dC1) Then GoTo 333

                                                                                                                                ' g's cells must avoid both single cells cC and fC.
                                                                                                                                ' The pair repeats were already handled by the GoTo
                                                                                                                                ' test above.
                                                                                                                                If gC1 <> cC And gC2 <> cC And gC1 <> fC And gC2 <> fC Then

                                                                                                                                    ' gOther is the neighbour of f that did not select
                                                                                                                                    ' g, and it is screened next. g's own neighbours gN1
                                                                                                                                    ' and gN2 are kept for the fl7 match against h.
                                                                                                                                    fl3 = 0
                                                                                                                                    ' Example: fN1 = 14, fN2 = 21 and a g row keyed 14.
                                                                                                                                    ' This test hits and gOther = 21 is screened next. A
                                                                                                                                    ' g row keyed 21 would instead give gOther = 14.
                                                                                                                                    If fl3 = 0 Then
                                                                                                                                        If j = fN1 Then
                                                                                                                                            gOther = fN2
                                                                                                                                            fl3 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If fl3 = 0 Then
                                                                                                                                        If j = fN2 Then
                                                                                                                                            gOther = fN1
                                                                                                                                            fl3 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If fl3 = 1 Then
                                                                                                                                        ' A True for gOther drops this g row. The i7 loop
                                                                                                                                        ' carries on with the next row keyed by fN1 or fN2,
                                                                                                                                        ' and the f row above it stays the same.
                                                                                                                                        If Not f2.fAdvantage_loss(gOther) Then

                                                                                                                                            ' h rows come from vPozicIgrok12 and are keyed by
                                                                                                                                            ' eN1 or eN2. A row of this table carries three
                                                                                                                                            ' neighbours in columns 1 to 3 and two A values in
                                                                                                                                            ' columns 4 and 5.
                                                                                                                                            For i8 = 0 To vNumPozicIgrok12 - 1
                                                                                                                                                ' The h scan is the innermost level, so it runs once
                                                                                                                                                ' for each a, b, c, d, e, f, g combination that
                                                                                                                                                ' survives. h is keyed only by e's neighbours. The
                                                                                                                                                ' tie-in steps below are what connect it to c, d and
                                                                                                                                                ' g.
                                                                                                                                                j = vPozicIgrok12(i8, 0)
                                                                                                                                                Select Case j
                                                                                                                                                    Case eN1, eN2
                                                                                                                                                        ' hPos equals j, which is eN1 or eN2. The three
                                                                                                                                                        ' neighbours in columns 1 to 3 feed the fl5 and fl7
                                                                                                                                                        ' steps, and the A values in columns 4 and 5 are
                                                                                                                                                        ' screened first.
                                                                                                                                                        hPos = vPozicIgrok12(i8, 0)
                                                                                                                                                        hN1 = vPozicIgrok12(i8, 1)
                                                                                                                                                        hN2 = vPozicIgrok12(i8, 2)
                                                                                                                                                        hN3 = vPozicIgrok12(i8, 3)
                                                                                                                                                        hA1 = vPozicIgrok12(i8, 4)
                                                                                                                                                        hA2 = vPozicIgrok12(i8, 5)

                                                                                                                                                        ' Both of h's A values must pass before any of h's
                                                                                                                                                        ' neighbours are matched against c, d and g.
                                                                                                                                                        If Not f2.fAdvantage_loss(hA1) And Not f2.fAdvantage_loss(hA2) Then

                                                                                                                                                            ' hOther is e's neighbour that did not select h. It
                                                                                                                                                            ' is not screened on its own; it must instead be one
                                                                                                                                                            ' of d's neighbours at the fl6 step.
                                                                                                                                                            fl4 = 0
                                                                                                                                                            ' Example: eN1 = 6, eN2 = 13 and an h row keyed 6.
                                                                                                                                                            ' This test gives hOther = 13. Further down, 13 has
                                                                                                                                                            ' to equal dN1 or dN2, or the row yields nothing.
                                                                                                                                                            If fl4 = 0 Then
                                                                                                                                                                If j = eN1 Then
                                                                                                                                                                    hOther = eN2
                                                                                                                                                                    fl4 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If fl4 = 0 Then
                                                                                                                                                                If j = eN2 Then
                                                                                                                                                                    hOther = eN1
                                                                                                                                                                    fl4 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            If fl4 = 1 Then
                                                                                                                                                                ' If True always enters. The fl5 test below is what
                                                                                                                                                                ' actually filters at this point.
                                                                                                                                                                If True Then
                                                                                                                                                                    ' One of h's three neighbours must equal cPos. rest1
                                                                                                                                                                    ' and rest2 keep the other two, in column order.
                                                                                                                                                                    ' Example: hN1 = 4, hN2 = cPos = 7, hN3 = 11 gives
                                                                                                                                                                    ' rest1 = 4 and rest2 = 11. If none equals cPos, fl5
                                                                                                                                                                    ' stays 0 and this h row yields nothing. If more
                                                                                                                                                                    ' than one does, the earliest column wins.
                                                                                                                                                                    fl5 = 0
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN1 = cPos Then
                                                                                                                                                                            rest1 = hN2
                                                                                                                                                                            rest2 = hN3
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    ' This test runs only when hN1 missed. Example: hN1
                                                                                                                                                                    ' = hN2 = cPos = 7 and hN3 = 11. The first test hits
                                                                                                                                                                    ' and gives rest1 = 7 and rest2 = 11, so rest1 can
                                                                                                                                                                    ' equal cPos itself.
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN2 = cPos Then
                                                                                                                                                                            rest1 = hN1
                                                                                                                                                                            rest2 = hN3
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN3 = cPos Then
                                                                                                                                                                            rest1 = hN1
                                                                                                                                                                            rest2 = hN2
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    If fl5 = 1 Then
                                                                                                                                                                        ' If True always enters, so the fl6 step follows
                                                                                                                                                                        ' directly after a successful fl5 match.
                                                                                                                                                                        If True Then
                                                                                                                                                                            ' hOther must be one of d's two neighbours, and
                                                                                                                                                                            ' dOther is d's other neighbour. Example: dN1 = 3,
                                                                                                                                                                            ' dN2 = 8, hOther = 8 gives dOther = 3. dN1, dN2 and
                                                                                                                                                                            ' hOther are read nowhere else. This is what ties
                                                                                                                                                                            ' the h step back to d.
                                                                                                                                                                            fl6 = 0
                                                                                                                                                                            If fl6 = 0 Then
                                                                                                                                                                                If hOther = dN1 Then
                                                                                                                                                                                    dOther = dN2
                                                                                                                                                                                    fl6 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                            ' Runs only when hOther did not equal dN1. If dN1 =
                                                                                                                                                                            ' dN2 = 8 and hOther = 8, the first test hits and
                                                                                                                                                                            ' dOther = 8, so the matched value is also the one
                                                                                                                                                                            ' screened.
                                                                                                                                                                            If fl6 = 0 Then
                                                                                                                                                                                If hOther = dN2 Then
                                                                                                                                                                                    dOther = dN1
                                                                                                                                                                                    fl6 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            If fl6 = 1 Then
                                                                                                                                                                                ' A True for dOther ends this h row only. The i8
                                                                                                                                                                                ' scan moves on to the next row keyed by eN1 or eN2,
                                                                                                                                                                                ' and g and everything above it stay unchanged.
                                                                                                                                                                                If Not f2.fAdvantage_loss(dOther) Then
                                                                                                                                                                                    ' One of rest1 or rest2 must coincide with one of
                                                                                                                                                                                    ' g's neighbours. gRest becomes g's other neighbour,
                                                                                                                                                                                    ' and hLast becomes h's remaining neighbour. The
                                                                                                                                                                                    ' tests run in the order rest1/gN1, rest1/gN2,
                                                                                                                                                                                    ' rest2/gN1, rest2/gN2, and the first hit wins.
                                                                                                                                                                                    ' Example: rest1 = 4, rest2 = 11, gN1 = 11, gN2 = 15
                                                                                                                                                                                    ' gives gRest = 15 and hLast = 4. With no hit, fl7
                                                                                                                                                                                    ' stays 0 and the h row yields nothing.
                                                                                                                                                                                    fl7 = 0
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest1 = gN1 Then
                                                                                                                                                                                            gRest = gN2
                                                                                                                                                                                            hLast = rest2
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    ' Example where the first test wins: rest1 = 4,
                                                                                                                                                                                    ' rest2 = 11, gN1 = 4, gN2 = 11. It gives gRest = 11
                                                                                                                                                                                    ' and hLast = 11, and the remaining tests are
                                                                                                                                                                                    ' skipped even though rest2 also matches gN2.
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest1 = gN2 Then
                                                                                                                                                                                            gRest = gN1
                                                                                                                                                                                            hLast = rest2
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest2 = gN1 Then
                                                                                                                                                                                            gRest = gN2
                                                                                                                                                                                            hLast = rest1
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest2 = gN2 Then
                                                                                                                                                                                            gRest = gN1
                                                                                                                                                                                            hLast = rest1
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    If fl7 = 1 Then
                                                                                                                                                                                        ' gRest and hLast are screened in a single
                                                                                                                                                                                        ' condition. And does not short-circuit, so
                                                                                                                                                                                        ' fAdvantage_loss is called for hLast even when
                                                                                                                                                                                        ' gRest already returned True.
                                                                                                                                                                                        If Not f2.fAdvantage_loss(gRest) And Not f2.fAdvantage_loss(hLast) Then
                                                                                                                                                                                            ' bP must appear among e's two A values, which links
                                                                                                                                                                                            ' e back to b. eRest is the other A value. Example:
                                                                                                                                                                                            ' eA1 = 20, eA2 = bP = 6 gives eRest = 20. eA1 and
                                                                                                                                                                                            ' eA2 are not screened when e is chosen. bP was
                                                                                                                                                                                            ' screened at the b step and eRest is screened next,
                                                                                                                                                                                            ' so both of e's A values end up checked.
                                                                                                                                                                                            fl8 = 0
                                                                                                                                                                                            If fl8 = 0 Then
                                                                                                                                                                                                If eA1 = bP Then
                                                                                                                                                                                                    eRest = eA2
                                                                                                                                                                                                    fl8 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                            ' Runs only when eA1 did not match. If eA1 and eA2
                                                                                                                                                                                            ' both equal bP, the first test wins and eRest = eA2
                                                                                                                                                                                            ' = bP. That value was already screened at the b
                                                                                                                                                                                            ' step, so the next check repeats it.
                                                                                                                                                                                            If fl8 = 0 Then
                                                                                                                                                                                                If eA2 = bP Then
                                                                                                                                                                                                    eRest = eA1
                                                                                                                                                                                                    fl8 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            ' eA1, eA2 and bP do not change inside the i8 loop.
                                                                                                                                                                                            ' This step therefore gives the same outcome for
                                                                                                                                                                                            ' every h row tried with the same e and b.
                                                                                                                                                                                            If fl8 = 1 Then
                                                                                                                                                                                                If Not f2.fAdvantage_loss(eRest) Then
                                                                                                                                                                                                    ' And and Or in Visual Basic do not short-circuit.
                                                                                                                                                                                                    ' Both fCourseIsResolved_2 and
                                                                                                                                                                                                    ' fCheck_DangerousCagesAtDagger are called for every
                                                                                                                                                                                                    ' chain that reaches this test, whatever Igrok
                                                                                                                                                                                                    ' holds. And binds tighter than Or, so the test
                                                                                                                                                                                                    ' reads: the course is resolved, and either Igrok is
                                                                                                                                                                                                    ' "+" with aPos not reported by
                                                                                                                                                                                                    ' fCheck_DangerousCagesAtDagger, or Igrok is "0".
                                                                                                                                                                                                    ' With "0" the danger result is ignored. Any other
                                                                                                                                                                                                    ' Igrok value rejects every chain.
                                                                                                                                                                                                    If f2.fCourseIsResolved_2(aPos, n) And _
                                                                                                                                                                                                       (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(aPos) Or _
                                                                                                                                                                                                        Igrok = "0") Then
                                                                                                                                                                                                        ' The first success wins. All open loops are
                                                                                                                                                                                                        ' abandoned and no later candidate is examined.
                                                                                                                                                                                                        vPozicIgrok = aPos
                                                                                                                                                                                                        ' Only vPozicIgrok and vFlag3 are written by this
                                                                                                                                                                                                        ' routine. Nothing here sets vFlag3 to 0, so a 1
                                                                                                                                                                                                        ' left by an earlier call is still there when a
                                                                                                                                                                                                        ' later call finds no chain.
                                                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                                                        ' Exit Sub leaves all eight loops at once. Running
                                                                                                                                                                                                        ' past End Sub instead means no chain passed every
                                                                                                                                                                                                        ' test.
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
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                End Select
                                                                                                                                            Next
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
333:                                                                                                                    Next
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next
                                                                        End If
                                                                End Select
222:                                                            Next
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
111:                    Next
                End If
            Next
        End If

        ' This is the opponent branch. It runs the same chain over the Protivnik tables, with
        ' the same columns and the same fl steps. f2.fAdvantage_prize_4Z replaces
        ' fAdvantage_loss as the veto everywhere. Since n = 1 and n = 2 exclude each other,
        ' only one branch runs per call.
        If n = 1 Then
            ' The row order of vPozicProtivnik27 decides which position is taken when several
            ' qualify, just as in the player branch.
            For i1 = 0 To vNumPozicProtivnik27 - 1
                ' A worked read with the same column meaning as a in the n = 2 branch: a row (17,
                ' 5, 9, 3, 8) gives aPos = 17, neighbours 5 and 9, and cell pair (3, 8).
                aPos = vPozicProtivnik27(i1, 0)
                aN1 = vPozicProtivnik27(i1, 1)
                aN2 = vPozicProtivnik27(i1, 2)
                aC1 = vPozicProtivnik27(i1, 3)
                aC2 = vPozicProtivnik27(i1, 4)
                ' If True always enters, so every a row here also reaches the b scan without a
                ' condition of its own.
                If True Then
                    ' The whole 24 table is scanned for each a row. Only rows keyed by aPos are
                    ' examined, and the rest fall through to Next.
                    For i2 = 0 To vNumPozicProtivnik24 - 1
                        j = vPozicProtivnik24(i2, 0)
                        Select Case j
                            Case aPos
                                ' bP from column 1 is checked again at the fl8 step, where it has
                                ' to equal one of e's A values. bK and bL from columns 4 and 5
                                ' only face the veto.
                                bP = vPozicProtivnik24(i2, 1)
                                bK = vPozicProtivnik24(i2, 4)
                                bL = vPozicProtivnik24(i2, 5)
                                ' Example for the pair test below: with a pair (3, 8), a b row
                                ' carrying (8, 3) is dropped. One carrying (3, 9) shares only one
                                ' cell and goes on to the three vetoes.
                                bC1 = vPozicProtivnik24(i2, 2)
                                bC2 = vPozicProtivnik24(i2, 3)
                                ' This copy equals aPos, because the row was selected by Case
                                ' aPos.
                                bId = vPozicProtivnik24(i2, 0)
                                ' The label 444 sits on the Next of this i2 loop. Only the
                                ' current b row is dropped when its cell pair equals a's pair
                                ' in either order.
                                If (bC1 = aC1 And bC2 = aC2) Or (bC1 = aC2 And bC2 = aC1) Then GoTo 444
                                ' A True from fAdvantage_prize_4Z for any of bP, bK or bL
                                ' discards this b row.
                                If Not f2.fAdvantage_prize_4Z(bP) And _
                                   Not f2.fAdvantage_prize_4Z(bK) And _
                                   Not f2.fAdvantage_prize_4Z(bL) Then

                                    ' c rows are keyed by aN1 or aN2. With aN1 = 5 and aN2 = 9,
                                    ' rows keyed 5 and rows keyed 9 both qualify, mixed in table
                                    ' order rather than grouped by key.
                                    For i3 = 0 To vNumPozicProtivnik15 - 1
                                        j = vPozicProtivnik15(i3, 0)
                                        Select Case j
                                            Case aN1, aN2
                                                ' cPos, which equals j, keys the d scan. At the fl5
                                                ' step it is the value one of h's neighbours has to
                                                ' equal.
                                                cPos = vPozicProtivnik15(i3, 0)
                                                cN1 = vPozicProtivnik15(i3, 1)
                                                cN2 = vPozicProtivnik15(i3, 2)
                                                ' c's A values from columns 6 and 7 are screened
                                                ' with fAdvantage_prize_4Z in the condition below
                                                ' and not used after that.
                                                cA1 = vPozicProtivnik15(i3, 6)
                                                cA2 = vPozicProtivnik15(i3, 7)
                                                ' cC must avoid both cells of a and of b. Example:
                                                ' pairs (3, 8) and (4, 6) reject cC = 3 and accept
                                                ' cC = 12. After this, every d, e, f and g cell is
                                                ' also compared with cC.
                                                cC = vPozicProtivnik15(i3, 3)

                                                ' And does not short-circuit, so fAdvantage_prize_4Z
                                                ' is called for cA1 and cA2 even when cC has already
                                                ' matched a used cell. The same holds for the three
                                                ' b calls above.
                                                If cC <> aC1 And cC <> aC2 And cC <> bC1 And cC <> bC2 And _
                                                   Not f2.fAdvantage_prize_4Z(cA1) And Not f2.fAdvantage_prize_4Z(cA2) Then

                                                    ' The neighbour selection works as at the c step of
                                                    ' the player branch. aN1 is tested first, so equal
                                                    ' neighbours make cOther equal to j.
                                                    fl1 = 0
                                                    ' Example: aN1 = 5, aN2 = 9 and a c row keyed 5.
                                                    ' This test hits, gives cOther = 9, and the second
                                                    ' test is skipped.
                                                    If fl1 = 0 Then
                                                        If j = aN1 Then
                                                            cOther = aN2
                                                            fl1 = 1
                                                        End If
                                                    End If
                                                    If fl1 = 0 Then
                                                        If j = aN2 Then
                                                            cOther = aN1
                                                            fl1 = 1
                                                        End If
                                                    End If

                                                    If fl1 = 1 Then
                                                        ' A True for cOther drops this c row before the 27
                                                        ' table is scanned for it. The i3 loop continues
                                                        ' with the next row.
                                                        If Not f2.fAdvantage_prize_4Z(cOther) Then

                                                            ' As in the n = 2 branch, when cPos equals aPos the
                                                            ' a row is visited here, and the pair test below
                                                            ' rejects it.
                                                            For i4 = 0 To vNumPozicProtivnik27 - 1
                                                                j = vPozicProtivnik27(i4, 0)
                                                                Select Case j
                                                                    Case cPos
                                                                        ' dPos equals cPos. dN1 and dN2 wait for the fl6
                                                                        ' step, and dC1 and dC2 go to the pair and cell
                                                                        ' tests.
                                                                        dPos = vPozicProtivnik27(i4, 0)
                                                                        dN1 = vPozicProtivnik27(i4, 1)
                                                                        dN2 = vPozicProtivnik27(i4, 2)
                                                                        dC1 = vPozicProtivnik27(i4, 3)
                                                                        dC2 = vPozicProtivnik27(i4, 4)

                                                                        ' The label 555 sits on the Next of the i4 loop. A d
                                                                        ' row that repeats a's or b's cell pair is skipped,
                                                                        ' and the next row keyed by cPos is tried.
                                                                        If (dC1 = aC1 And dC2 = aC2) Or (dC1 = aC2 And dC2 = aC1) Or _
                                                                           (dC1 = bC1 And dC2 = bC2) Or (dC1 = bC2 And dC2 = bC1) Or _
                                                                           (dC1 = bC1 And dC2 = bC2) Or (dC1 = bC2 And dC2 = bC1) Then GoTo 555

                                                                        ' Example: cC = 12. A d pair (12, 15) fails because
                                                                        ' its first cell is cC. (3, 6) passes, having
                                                                        ' already got through the pair test because it
                                                                        ' shares only single cells with a and b.
                                                                        If dC1 <> cC And dC2 <> cC Then

                                                                            ' e rows are keyed by c's neighbours cN1 or cN2. For
                                                                            ' every surviving d row, the whole 15 table is
                                                                            ' scanned again.
                                                                            For i5 = 0 To vNumPozicProtivnik15 - 1
                                                                                j = vPozicProtivnik15(i5, 0)
                                                                                Select Case j
                                                                                    Case cN1, cN2
                                                                                        ' ePos, equal to j, keys the f scan. eN1 and eN2 key
                                                                                        ' the h scan. eA1 and eA2 are held for the fl8 step.
                                                                                        ePos = vPozicProtivnik15(i5, 0)
                                                                                        eN1 = vPozicProtivnik15(i5, 1)
                                                                                        eN2 = vPozicProtivnik15(i5, 2)
                                                                                        eA1 = vPozicProtivnik15(i5, 6)
                                                                                        eA2 = vPozicProtivnik15(i5, 7)
                                                                                        eC = vPozicProtivnik15(i5, 3)

                                                                                        ' Example: with cells 3, 8, 4, 6, 12, 5 and 15
                                                                                        ' already collected for a, b, c and d, eC = 15 is
                                                                                        ' rejected and eC = 9 passes.
                                                                                        If eC <> aC1 And eC <> aC2 And eC <> bC1 And eC <> bC2 And _
                                                                                           eC <> cC And eC <> dC1 And eC <> dC2 Then

                                                                                            ' Example: cN1 = 2, cN2 = 10 and an e row keyed 10.
                                                                                            ' The first test misses, the second sets eOther = 2,
                                                                                            ' and fl2 becomes 1.
                                                                                            fl2 = 0
                                                                                            If fl2 = 0 Then
                                                                                                If j = cN1 Then
                                                                                                    eOther = cN2
                                                                                                    fl2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If fl2 = 0 Then
                                                                                                If j = cN2 Then
                                                                                                    eOther = cN1
                                                                                                    fl2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If fl2 = 1 Then
                                                                                                ' A True for eOther drops this e row. Otherwise the
                                                                                                ' f scan runs over the whole 15 table for it.
                                                                                                If Not f2.fAdvantage_prize_4Z(eOther) Then

                                                                                                    ' f rows share the key ePos with e. If k rows carry
                                                                                                    ' that key, at most k - 1 of them can serve as f,
                                                                                                    ' because the e row and any row with the same cell
                                                                                                    ' fail the fC <> eC test.
                                                                                                    For i6 = 0 To vNumPozicProtivnik15 - 1
                                                                                                        j = vPozicProtivnik15(i6, 0)
                                                                                                        Select Case j
                                                                                                            Case ePos
                                                                                                                ' fPos equals ePos. fN1 and fN2 key the g scan, and
                                                                                                                ' fC is one of the cells that g's pair has to avoid.
                                                                                                                fPos = vPozicProtivnik15(i6, 0)
                                                                                                                fN1 = vPozicProtivnik15(i6, 1)
                                                                                                                fN2 = vPozicProtivnik15(i6, 2)
                                                                                                                fA1 = vPozicProtivnik15(i6, 6)
                                                                                                                fA2 = vPozicProtivnik15(i6, 7)
                                                                                                                ' Example for the filter below: b pair (4, 6), cC =
                                                                                                                ' 12, d pair (5, 15), eC = 9. fC = 9 is rejected and
                                                                                                                ' fC = 7 goes on to the fA1 and fA2 vetoes.
                                                                                                                fC = vPozicProtivnik15(i6, 3)

                                                                                                                ' The fC <> eC rule works here as in the player
                                                                                                                ' branch: the row taken as e is itself visited by
                                                                                                                ' this scan, and it is always rejected as f.
                                                                                                                If fC <> bC1 And fC <> bC2 And fC <> cC And fC <> dC1 And fC <> dC2 And fC <> eC And _
                                                                                                                   Not f2.fAdvantage_prize_4Z(fA1) And Not f2.fAdvantage_prize_4Z(fA2) Then

                                                                                                                    ' g rows come from the same 27 table as a and d and
                                                                                                                    ' are keyed by fN1 or fN2. The a row or the d row
                                                                                                                    ' can turn up here when its key matches, and the
                                                                                                                    ' pair test below then drops it.
                                                                                                                    For i7 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                        j = vPozicProtivnik27(i7, 0)
                                                                                                                        Select Case j
                                                                                                                            Case fN1, fN2
                                                                                                                                ' gPos equals j. gN1 and gN2 are kept for the fl7
                                                                                                                                ' step, and gC1 and gC2 go to the pair and cell
                                                                                                                                ' tests.
                                                                                                                                gPos = vPozicProtivnik27(i7, 0)
                                                                                                                                gN1 = vPozicProtivnik27(i7, 1)
                                                                                                                                gN2 = vPozicProtivnik27(i7, 2)
                                                                                                                                gC1 = vPozicProtivnik27(i7, 3)
                                                                                                                                gC2 = vPozicProtivnik27(i7, 4)

                                                                                                                                ' The label 666 sits on the Next of the i7 loop. A g
                                                                                                                                ' row repeating the pair of a, b or d is skipped,
                                                                                                                                ' and the other rows keyed by f's neighbours are
                                                                                                                                ' still tried.
                                                                                                                                If (gC1 = aC1 And gC2 = aC2) Or (gC1 = aC2 And gC2 = aC1) Or _
                                                                                                                                   (gC1 = bC1 And gC2 = bC2) Or (gC1 = bC2 And gC2 = bC1) Or _
                                                                                                                                   (gC1 = bC1 And gC2 = bC2) Or (gC1 = bC2 And gC2 = bC1) Or _
                                                                                                                                   (gC1 = dC1 And gC2 = dC2) Or (gC1 = dC2 And gC2 = dC1) Or _
                                                                                                                                   (gC1 = dC1 And gC2 = dC2) Or (gC1 = dC2 And gC2 = dC1) Then GoTo 666

                                                                                                                                ' Example: cC = 12 and fC = 7. A g pair (3, 4)
                                                                                                                                ' passes. (7, 2) fails because 7 is fC. (12, 20)
                                                                                                                                ' fails because 12 is cC.
                                                                                                                                If gC1 <> cC And gC2 <> cC And gC1 <> fC And gC2 <> fC Then

                                                                                                                                    ' Example: fN1 = 14, fN2 = 21 and a g row keyed 21.
                                                                                                                                    ' The first test misses, the second gives gOther =
                                                                                                                                    ' 14, and fl3 becomes 1.
                                                                                                                                    fl3 = 0
                                                                                                                                    If fl3 = 0 Then
                                                                                                                                        If j = fN1 Then
                                                                                                                                            gOther = fN2
                                                                                                                                            fl3 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If fl3 = 0 Then
                                                                                                                                        If j = fN2 Then
                                                                                                                                            gOther = fN1
                                                                                                                                            fl3 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If fl3 = 1 Then
                                                                                                                                        ' A True for gOther drops this g row. The i7 loop
                                                                                                                                        ' goes on with the other rows keyed by f's
                                                                                                                                        ' neighbours.
                                                                                                                                        If Not f2.fAdvantage_prize_4Z(gOther) Then

                                                                                                                                            ' As the innermost level, this scan runs once for
                                                                                                                                            ' every surviving combination above it. That makes
                                                                                                                                            ' the vetoes on earlier levels what keeps the number
                                                                                                                                            ' of h scans down.
                                                                                                                                            For i8 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                j = vPozicProtivnik12(i8, 0)
                                                                                                                                                Select Case j
                                                                                                                                                    Case eN1, eN2
                                                                                                                                                        ' hPos equals j, which is eN1 or eN2. Columns 1 to 3
                                                                                                                                                        ' give three neighbours and columns 4 and 5 give two
                                                                                                                                                        ' A values, the same layout as in the n = 2 branch.
                                                                                                                                                        hPos = vPozicProtivnik12(i8, 0)
                                                                                                                                                        hN1 = vPozicProtivnik12(i8, 1)
                                                                                                                                                        hN2 = vPozicProtivnik12(i8, 2)
                                                                                                                                                        hN3 = vPozicProtivnik12(i8, 3)
                                                                                                                                                        hA1 = vPozicProtivnik12(i8, 4)
                                                                                                                                                        hA2 = vPozicProtivnik12(i8, 5)

                                                                                                                                                        ' Both fAdvantage_prize_4Z calls run even if the
                                                                                                                                                        ' first returns True, since And does not
                                                                                                                                                        ' short-circuit. A True from either one drops this h
                                                                                                                                                        ' row.
                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(hA1) And Not f2.fAdvantage_prize_4Z(hA2) Then

                                                                                                                                                            ' Example: eN1 = 6, eN2 = 13 and an h row keyed 6.
                                                                                                                                                            ' This gives hOther = 13. With eN1 = eN2, the first
                                                                                                                                                            ' test wins and hOther equals j.
                                                                                                                                                            fl4 = 0
                                                                                                                                                            If fl4 = 0 Then
                                                                                                                                                                If j = eN1 Then
                                                                                                                                                                    hOther = eN2
                                                                                                                                                                    fl4 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If fl4 = 0 Then
                                                                                                                                                                If j = eN2 Then
                                                                                                                                                                    hOther = eN1
                                                                                                                                                                    fl4 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            If fl4 = 1 Then
                                                                                                                                                                ' If True always enters, so the fl5 step runs for
                                                                                                                                                                ' every h row with fl4 = 1.
                                                                                                                                                                If True Then
                                                                                                                                                                    ' One of h's three neighbours must equal cPos. The
                                                                                                                                                                    ' other two go to rest1 and rest2 in column order,
                                                                                                                                                                    ' and the earliest matching column wins.
                                                                                                                                                                    fl5 = 0
                                                                                                                                                                    ' Example: hN1 = 4, hN2 = 11, hN3 = 7 = cPos. The
                                                                                                                                                                    ' first two tests miss, and the third gives rest1 =
                                                                                                                                                                    ' 4 and rest2 = 11.
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN1 = cPos Then
                                                                                                                                                                            rest1 = hN2
                                                                                                                                                                            rest2 = hN3
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN2 = cPos Then
                                                                                                                                                                            rest1 = hN1
                                                                                                                                                                            rest2 = hN3
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If fl5 = 0 Then
                                                                                                                                                                        If hN3 = cPos Then
                                                                                                                                                                            rest1 = hN1
                                                                                                                                                                            rest2 = hN2
                                                                                                                                                                            fl5 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    If fl5 = 1 Then
                                                                                                                                                                        ' If True always enters. hOther now has to equal one
                                                                                                                                                                        ' of d's two neighbours for the h row to go on.
                                                                                                                                                                        If True Then
                                                                                                                                                                            ' Example: dN1 = 3, dN2 = 8 and hOther = 3. The
                                                                                                                                                                            ' first test hits and gives dOther = 8, which is
                                                                                                                                                                            ' screened next. With hOther = 5, neither test hits
                                                                                                                                                                            ' and fl6 stays 0.
                                                                                                                                                                            fl6 = 0
                                                                                                                                                                            If fl6 = 0 Then
                                                                                                                                                                                If hOther = dN1 Then
                                                                                                                                                                                    dOther = dN2
                                                                                                                                                                                    fl6 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                            If fl6 = 0 Then
                                                                                                                                                                                If hOther = dN2 Then
                                                                                                                                                                                    dOther = dN1
                                                                                                                                                                                    fl6 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            If fl6 = 1 Then
                                                                                                                                                                                ' A True for dOther drops this h row only. The i8
                                                                                                                                                                                ' loop moves on to the next row keyed by eN1 or eN2.
                                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(dOther) Then
                                                                                                                                                                                    ' The same four ordered tests as in the player
                                                                                                                                                                                    ' branch pick gRest and hLast. If rest1 equals gN1
                                                                                                                                                                                    ' and rest2 equals gN2, the first test wins, giving
                                                                                                                                                                                    ' gRest = gN2 and hLast = rest2.
                                                                                                                                                                                    fl7 = 0
                                                                                                                                                                                    ' Example where the second test wins: rest1 = 4,
                                                                                                                                                                                    ' rest2 = 11, gN1 = 15, gN2 = 4. The first test
                                                                                                                                                                                    ' misses, and the second gives gRest = 15 and hLast
                                                                                                                                                                                    ' = 11.
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest1 = gN1 Then
                                                                                                                                                                                            gRest = gN2
                                                                                                                                                                                            hLast = rest2
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest1 = gN2 Then
                                                                                                                                                                                            gRest = gN1
                                                                                                                                                                                            hLast = rest2
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest2 = gN1 Then
                                                                                                                                                                                            gRest = gN2
                                                                                                                                                                                            hLast = rest1
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If fl7 = 0 Then
                                                                                                                                                                                        If rest2 = gN2 Then
                                                                                                                                                                                            gRest = gN1
                                                                                                                                                                                            hLast = rest1
                                                                                                                                                                                            fl7 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    If fl7 = 1 Then
                                                                                                                                                                                        ' Both gRest and hLast are passed to
                                                                                                                                                                                        ' fAdvantage_prize_4Z on every pass, and a True from
                                                                                                                                                                                        ' either one drops this h row.
                                                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(gRest) And Not f2.fAdvantage_prize_4Z(hLast) Then
                                                                                                                                                                                            ' Example: e's A values (20, 6) with bP = 6. The
                                                                                                                                                                                            ' second test below hits and eRest = 20. With (20,
                                                                                                                                                                                            ' 7), neither test hits, fl8 stays 0, and this h row
                                                                                                                                                                                            ' yields nothing.
                                                                                                                                                                                            fl8 = 0
                                                                                                                                                                                            ' bP must be one of e's A values, and eRest, the
                                                                                                                                                                                            ' other one, must pass fAdvantage_prize_4Z.
                                                                                                                                                                                            If fl8 = 0 Then
                                                                                                                                                                                                If eA1 = bP Then
                                                                                                                                                                                                    eRest = eA2
                                                                                                                                                                                                    fl8 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                            If fl8 = 0 Then
                                                                                                                                                                                                If eA2 = bP Then
                                                                                                                                                                                                    eRest = eA1
                                                                                                                                                                                                    fl8 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If

                                                                                                                                                                                            If fl8 = 1 Then
                                                                                                                                                                                                ' eRest is the last value screened before the final
                                                                                                                                                                                                ' test on aPos. bP, the other A value of e, was
                                                                                                                                                                                                ' already screened at the b step.
                                                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(eRest) Then
                                                                                                                                                                                                    ' This uses the same precedence and the same
                                                                                                                                                                                                    ' non-short-circuit evaluation as the player branch.
                                                                                                                                                                                                    ' Here aPos must also pass fCourseIsResolved_2
                                                                                                                                                                                                    ' twice: once for n, which is 1 in this branch, and
                                                                                                                                                                                                    ' once for 2. Every call runs even when an earlier
                                                                                                                                                                                                    ' operand is already False.
                                                                                                                                                                                                    If f2.fCourseIsResolved_2(aPos, n) And f2.fCourseIsResolved_2(aPos, 2) And _
                                                                                                                                                                                                       (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(aPos) Or _
                                                                                                                                                                                                        Igrok = "0") Then
                                                                                                                                                                                                        ' The opponent branch also writes vPozicIgrok and
                                                                                                                                                                                                        ' vFlag3, not a Protivnik field. The result is read
                                                                                                                                                                                                        ' from the same place for both values of n.
                                                                                                                                                                                                        vPozicIgrok = aPos
                                                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                                                        ' Exit Sub leaves every open loop of this branch.
                                                                                                                                                                                                        ' Reaching End Sub instead means no chain in the
                                                                                                                                                                                                        ' Protivnik tables passed.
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
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                End Select
                                                                                                                                            Next
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
666:                                                                                                                    Next
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next
                                                                        End If
                                                                End Select
555:                                                            Next
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
444:                    Next
                End If
            Next
        End If

    End Sub

End Class

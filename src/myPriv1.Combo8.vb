Partial Public Class myPriv1
    ''' <summary>
    ''' For side n, this walks a chain of table rows 13, 20, 24, 15, 12 and then another 13 row. It
    ''' stores the first table-24 position whose whole chain passes every check. A table with a
    ''' count of 0 makes its loop run zero times, and the method then returns with nothing recorded
    ''' and vFlag3 unchanged.
    ''' </summary>
    Private Sub fCombo8(ByVal n As Integer)
        'SpinOff.
        'случай - труднее взять 2-е, чем 3-е, противник имеет большую достоверность 2-х, чем я - основной метод выбора позиции
        Dim found12, found24, curPos, chosen12, chosen24, other24 As Integer
        ' These six hold columns 0, 3, 4, 5, 8 and 9 of the outer 13 row. They are set once per
        ' outer row, and no deeper loop writes to them. Every nested Select Case can therefore
        ' still compare against the same outer row, however deep the search goes. Columns 1, 2, 6
        ' and 7 of the 13 row are not read in this method.
        Dim pos13c0, pos13c3, pos13c4, pos13c5, pos13c8, pos13c9 As Integer
        ' pos20 keeps the table-20 position once that row's gate passes. pos20c3..pos20c5 form the
        ' set that column 2 or column 3 of a 24 row must fall into. pos20c1 is used only as the
        ' gate for its 20 row.
        Dim pos20, pos20c1, pos20c3, pos20c4, pos20c5 As Integer
        ' pos24 keeps the table-24 position that is finally stored as the move. Columns 1, 4 and 5
        ' are the neighbours tested by the f2 functions, and column 2 is their pairing partner.
        ' Columns 2 and 3 are the two candidates matched against the 20 row. Columns 4 and 5 are
        ' later the candidates for chosen12.
        Dim pos24, pos24c1, pos24c2, pos24c3, pos24c4, pos24c5 As Integer
        ' pos15 keeps the table-15 position so that table 12 can be searched for rows whose column
        ' 0 equals it. pos15c3 links back to the 24 row. pos15c1 and pos15c2 take part in the
        ' final count against the next 13 row.
        Dim pos15, pos15c1, pos15c2, pos15c3, pos15c6, pos15c7 As Integer
        ' Columns 1..3 of a 12 row play two roles. pos24c4 or pos24c5 must fall among them, and
        ' the next 13 row's column 0 is taken from them. Columns 4 and 5 are read only after
        ' chosen12 is found, and they serve only in the gate.
        Dim pos12c1, pos12c2, pos12c3, pos12c4, pos12c5 As Integer
        ' These come from the inner 13 row found by the i5 loop, not from the outer row i1.
        ' Because they are kept apart from pos13c*, the outer row's set stays intact while the
        ' same table is scanned a second time.
        Dim next13c3, next13c4, next13c5, next13c8, next13c9 As Integer
        ' f1 and f2 are reused at every nesting level, and deeper levels overwrite f1. Each value
        ' means something only directly after the Select Case that sets it.
        Dim f1, f2 As Boolean
        ' Only n = 2 and n = 1 are handled. Any other value returns without touching vFlag3,
        ' vCountS or vPozicIgrok.
        If n = 2 Then
            'франция
            'франция захватывает 2-е, не давая противнику захватить 3-е
            For i1 As Integer = 0 To myGlobalData.vNumPozicIgrok13 - 1
                ' These six reads feed the gate below, which joins its calls with And rather than
                ' AndAlso. In Visual Basic And evaluates both sides, so all six fAdvantage_loss
                ' calls run for each 13 row, even after one of them has returned True. The table
                ' must supply columns 0 to 9 for every row below vNumPozicIgrok13.
                pos13c0 = myGlobalData.vPozicIgrok13(i1, 0)
                pos13c3 = myGlobalData.vPozicIgrok13(i1, 3)
                pos13c4 = myGlobalData.vPozicIgrok13(i1, 4)
                pos13c5 = myGlobalData.vPozicIgrok13(i1, 5)
                pos13c8 = (myGlobalData.vPozicIgrok13(i1, 8))
                pos13c9 = myGlobalData.vPozicIgrok13(i1, 9)
                ' The whole 13 row is dropped unless all six of its positions give fAdvantage_loss
                ' = False. No deeper table is scanned for a dropped row.
                If myGlobalData.f2.fAdvantage_loss(pos13c0) = False And myGlobalData.f2.fAdvantage_loss(pos13c3) = False And myGlobalData.f2.fAdvantage_loss(pos13c4) = False And myGlobalData.f2.fAdvantage_loss(pos13c5) = False And myGlobalData.f2.fAdvantage_loss(pos13c8) = False And myGlobalData.f2.fAdvantage_loss(pos13c9) = False Then
                    ' A For statement evaluates vNumPozicIgrok20 - 1 once on entry, so the bound
                    ' stays fixed for the whole scan of table 20. A count of 0 or less gives no
                    ' passes, and this 13 row then contributes nothing.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        ' The -1 is set for each 20 row before its column 0 is examined. No
                        ' position kept from a previous 20 row is therefore present while this row
                        ' is tested.
                        pos20 = -1
                        ' curPos is overwritten by each deeper loop. The position a level depends
                        ' on is therefore copied into pos20, pos24 or pos15 before descending, and
                        ' later comparisons must use those copies, not curPos.
                        curPos = myGlobalData.vPozicIgrok20(i2, 0)
                        ' The comma list in the Case matches when curPos equals any one of the
                        ' four values, so f1 acts as a membership flag. Example: outer columns 0,
                        ' 3, 4, 5 = 10, 11, 12, 13 give f1 = True for curPos = 12 and f1 = False
                        ' for curPos = 14. Repeated values among the four do not change the
                        ' result.
                        Select Case curPos
                            ' Only columns 0, 3, 4 and 5 of the outer 13 row are candidates here.
                            ' Columns 8 and 9 take part only in the gate above.
                            Case pos13c0, pos13c3, pos13c4, pos13c5
                                f1 = True
                            Case Else
                                f1 = False
                        End Select
                        ' A 20 row whose column 0 lies outside the outer set is skipped. None of
                        ' its other columns is read, and no f2 function is called for it.
                        If f1 Then
                            pos20c1 = myGlobalData.vPozicIgrok20(i2, 1)
                            pos20c3 = myGlobalData.vPozicIgrok20(i2, 3)
                            pos20c4 = myGlobalData.vPozicIgrok20(i2, 4)
                            pos20c5 = myGlobalData.vPozicIgrok20(i2, 5)
                            ' pos20 is set only when column 1 of the 20 row passes. Until then it
                            ' holds -1 and the deeper scans do not run.
                            If myGlobalData.f2.fAdvantage_loss(pos20c1) = False Then
                                ' The copy must be taken before the 24 loop, because that loop
                                ' overwrites curPos on its first pass. Every later comparison at
                                ' the deeper levels uses pos20.
                                pos20 = curPos
                                ' Table 24 is scanned in full for each 20 row that passes its
                                ' gate. The same 24 row can therefore be reached again under a
                                ' different 20 row or a different outer 13 row.
                                For i6 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                    curPos = myGlobalData.vPozicIgrok24(i6, 0)
                                    ' Together with the membership test below, this makes the 24
                                    ' position and the 20 position two different members of the
                                    ' outer 13 row's set.
                                    If curPos <> pos20 Then
                                        ' Here the n = 2 branch writes f2, while the n = 1 branch
                                        ' writes f1 at the same step. Each flag is read right
                                        ' after it is set, so the choice makes no difference to
                                        ' the result.
                                        Select Case curPos
                                            Case pos13c0, pos13c3, pos13c4, pos13c5
                                                f2 = True
                                            Case Else
                                                f2 = False
                                        End Select
                                        If f2 Then
                                            ' All five columns are read before the neighbour test.
                                            ' Column 3 is needed only when column 2 does not match
                                            ' the 20 row.
                                            pos24c1 = myGlobalData.vPozicIgrok24(i6, 1)
                                            pos24c4 = myGlobalData.vPozicIgrok24(i6, 4)
                                            pos24c5 = myGlobalData.vPozicIgrok24(i6, 5)
                                            pos24c2 = myGlobalData.vPozicIgrok24(i6, 2)
                                            ' The test that follows joins its six calls with And.
                                            ' All three fNotToLoseAdvantage calls therefore run
                                            ' even when a fAdvantage_loss call has already
                                            ' returned True. The last two arguments are the
                                            ' literals -1 and 0 in all three calls.
                                            pos24c3 = myGlobalData.vPozicIgrok24(i6, 3)
                                            ' On this side each of the three neighbours must also
                                            ' give fNotToLoseAdvantage = True when paired with
                                            ' column 2. The n = 1 side requires fAdvantage_prize =
                                            ' False at the same point.
                                            If myGlobalData.f2.fAdvantage_loss(pos24c1) = False And myGlobalData.f2.fAdvantage_loss(pos24c4) = False And myGlobalData.f2.fAdvantage_loss(pos24c5) = False And myGlobalData.f2.fNotToLoseAdvantage(pos24c1, pos24c2, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(pos24c4, pos24c2, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(pos24c5, pos24c2, -1, 0) = True Then
                                                ' found24 is reset for every 24 row that reaches
                                                ' this point. Without the reset, a match from an
                                                ' earlier 24 row would skip both tests below.
                                                ' chosen24 and other24 would then still hold that
                                                ' earlier row's columns.
                                                found24 = 0
                                                ' Column 2 of the 24 row is tried before column 3.
                                                ' When both appear among pos20c3..pos20c5, column 2
                                                ' wins and column 3 becomes other24. Example:
                                                ' pos24c2 = 4, pos24c3 = 6, pos20 columns 3..5 = 4,
                                                ' 6, 8 gives chosen24 = 4 and other24 = 6.
                                                If found24 = 0 Then
                                                    ' The set here is columns 3..5 of the 20 row held in
                                                    ' pos20. Column 2 of the 24 row is compared with the
                                                    ' 20 row's columns, not with the outer 13 row.
                                                    Select Case pos24c2
                                                        Case pos20c3, pos20c4, pos20c5
                                                            f1 = True
                                                        Case Else
                                                            f1 = False
                                                    End Select
                                                    If f1 Then
                                                        found24 = 1
                                                        chosen24 = pos24c2
                                                        other24 = pos24c3
                                                    End If
                                                End If
                                                ' This runs only when column 2 missed. Example:
                                                ' pos24c2 = 4, pos24c3 = 6 and pos20 columns 3..5 =
                                                ' 8, 6, 9 give chosen24 = 6 and other24 = 4.
                                                If found24 = 0 Then
                                                    Select Case pos24c3
                                                        Case pos20c3, pos20c4, pos20c5
                                                            f1 = True
                                                        Case Else
                                                            f1 = False
                                                    End Select
                                                    If f1 Then
                                                        found24 = 1
                                                        chosen24 = pos24c3
                                                        other24 = pos24c2
                                                    End If
                                                End If
                                                ' found24 stays 0 when neither column 2 nor column 3
                                                ' falls among pos20c3..pos20c5. Table 15 is then not
                                                ' scanned for this 24 row.
                                                If found24 = 1 Then
                                                    ' curPos still holds this 24 row's column 0, since
                                                    ' nothing has changed it since it was read. It is
                                                    ' copied now because the 15 loop overwrites curPos.
                                                    pos24 = curPos
                                                    ' Table 15 is scanned from its first row, in table
                                                    ' order, for each 24 row that passes.
                                                    For i3 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                        curPos = myGlobalData.vPozicIgrok15(i3, 0)
                                                        ' A 15 row may not reuse the positions already held
                                                        ' by pos20 or pos24, so the chain always names three
                                                        ' distinct positions.
                                                        If curPos <> pos20 And curPos <> pos24 Then
                                                            ' With the exclusion above, pos20, pos24 and the 15
                                                            ' position are three different members of the outer
                                                            ' set. Example: outer set 10, 11, 12, 13 with pos20
                                                            ' = 11 and pos24 = 12 leaves 10 and 13 as the only
                                                            ' possible 15 positions.
                                                            Select Case curPos
                                                                Case pos13c0, pos13c3, pos13c4, pos13c5
                                                                    f2 = True
                                                                Case Else
                                                                    f2 = False
                                                            End Select
                                                            ' Only a 15 row whose position lies in the outer set
                                                            ' has its other columns read.
                                                            If f2 Then
                                                                pos15c1 = myGlobalData.vPozicIgrok15(i3, 1)
                                                                pos15c2 = myGlobalData.vPozicIgrok15(i3, 2)
                                                                pos15c6 = myGlobalData.vPozicIgrok15(i3, 6)
                                                                pos15c7 = myGlobalData.vPozicIgrok15(i3, 7)
                                                                ' Beside the neighbour terms, the test that follows
                                                                ' adds pos24c2 and the link to other24. The pos24c2
                                                                ' term reads no column of the 15 row, so its
                                                                ' argument is the same for every 15 row under this
                                                                ' 24 row. Example: other24 = 6 lets through only a
                                                                ' 15 row whose column 3 is 6.
                                                                pos15c3 = myGlobalData.vPozicIgrok15(i3, 3)
                                                                ' This repeats the neighbour checks and adds column
                                                                ' 2 of the 24 row to the fAdvantage_loss test. It
                                                                ' also links the chain: column 3 of the 15 row must
                                                                ' equal other24, the column of the 24 row that was
                                                                ' not matched against pos20.
                                                                If myGlobalData.f2.fAdvantage_loss(pos24c1) = False And myGlobalData.f2.fAdvantage_loss(pos24c4) = False And myGlobalData.f2.fAdvantage_loss(pos24c5) = False And myGlobalData.f2.fAdvantage_loss(pos24c2) = False And pos15c3 = other24 Then
                                                                    ' pos15 is copied before the 12 loop overwrites
                                                                    ' curPos. Its value is the key that table-12 rows
                                                                    ' are matched on.
                                                                    pos15 = curPos
                                                                    ' Table 12 is scanned in full for every 15 row that
                                                                    ' passes. Rows are not assumed to be sorted or
                                                                    ' grouped by column 0.
                                                                    For i4 As Integer = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                                        curPos = myGlobalData.vPozicIgrok12(i4, 0)
                                                                        ' Every table-12 row whose column 0 equals pos15 is
                                                                        ' tried, not only the first.
                                                                        If curPos = pos15 Then
                                                                            ' Only columns 1..3 are read at first, since they
                                                                            ' decide chosen12. Columns 4 and 5 are read later,
                                                                            ' and only when a choice was found.
                                                                            pos12c1 = myGlobalData.vPozicIgrok12(i4, 1)
                                                                            pos12c2 = myGlobalData.vPozicIgrok12(i4, 2)
                                                                            pos12c3 = myGlobalData.vPozicIgrok12(i4, 3)
                                                                            ' found12 is reset for every matching 12 row. A
                                                                            ' choice made for an earlier 12 row never carries
                                                                            ' into this one, so chosen12 always comes from the
                                                                            ' current row when found12 = 1.
                                                                            found12 = 0
                                                                            ' pos24c4 is tried before pos24c5. Whichever appears
                                                                            ' first among columns 1..3 of the 12 row becomes
                                                                            ' chosen12.
                                                                            If found12 = 0 Then
                                                                                ' The order of preference follows the 24 row's
                                                                                ' columns, not the 12 row's. Example: pos24c4 = 20,
                                                                                ' pos24c5 = 21 and 12-row columns 1..3 = 21, 20, 30
                                                                                ' give chosen12 = 20, even though 21 comes first in
                                                                                ' the 12 row.
                                                                                Select Case pos24c4
                                                                                    Case pos12c1, pos12c2, pos12c3
                                                                                        f1 = True
                                                                                    Case Else
                                                                                        f1 = False
                                                                                End Select
                                                                                If f1 Then
                                                                                    found12 = 1
                                                                                    chosen12 = pos24c4
                                                                                End If
                                                                            End If
                                                                            ' pos24c5 is tried only when pos24c4 is not among
                                                                            ' the 12 row's columns 1..3.
                                                                            If found12 = 0 Then
                                                                                Select Case pos24c5
                                                                                    Case pos12c1, pos12c2, pos12c3
                                                                                        f1 = True
                                                                                    Case Else
                                                                                        f1 = False
                                                                                End Select
                                                                                If f1 Then
                                                                                    found12 = 1
                                                                                    chosen12 = pos24c5
                                                                                End If
                                                                            End If
                                                                            ' When neither neighbour is found, this 12 row is
                                                                            ' skipped. Later 12 rows with the same column 0 are
                                                                            ' still tried.
                                                                            If found12 = 1 Then
                                                                                pos12c4 = myGlobalData.vPozicIgrok12(i4, 4)
                                                                                pos12c5 = myGlobalData.vPozicIgrok12(i4, 5)
                                                                                ' All five columns 1..5 of the 12 row must pass
                                                                                ' before any next 13 row is considered.
                                                                                If myGlobalData.f2.fAdvantage_loss(pos12c1) = False And myGlobalData.f2.fAdvantage_loss(pos12c2) = False And myGlobalData.f2.fAdvantage_loss(pos12c3) = False And myGlobalData.f2.fAdvantage_loss(pos12c4) = False And myGlobalData.f2.fAdvantage_loss(pos12c5) = False Then
                                                                                    ' Table 13 is scanned again from its first row with
                                                                                    ' its own index i5, while the outer loop's i1 and
                                                                                    ' pos13c* stay as they were. The outer 13 row itself
                                                                                    ' can be found here if its position is among the 12
                                                                                    ' row's columns 1..3 and differs from chosen12.
                                                                                    For i5 As Integer = 0 To myGlobalData.vNumPozicIgrok13 - 1
                                                                                        curPos = myGlobalData.vPozicIgrok13(i5, 0)
                                                                                        ' The 13 row for chosen12 itself is skipped. The
                                                                                        ' next 13 row must be a different position taken
                                                                                        ' from columns 1..3 of the 12 row.
                                                                                        If curPos <> chosen12 Then
                                                                                            ' Example: 12-row columns 1..3 = 20, 25, 30 with
                                                                                            ' chosen12 = 20 accept only inner 13 rows whose
                                                                                            ' column 0 is 25 or 30.
                                                                                            Select Case curPos
                                                                                                Case pos12c1, pos12c2, pos12c3
                                                                                                    f1 = True
                                                                                                Case Else
                                                                                                    f1 = False
                                                                                            End Select
                                                                                            If f1 Then
                                                                                                ' Columns 3..5 of the inner 13 row form the set for
                                                                                                ' the counting tests. Columns 8 and 9 are read only
                                                                                                ' after the count comes out at 1.
                                                                                                next13c3 = myGlobalData.vPozicIgrok13(i5, 3)
                                                                                                next13c4 = myGlobalData.vPozicIgrok13(i5, 4)
                                                                                                next13c5 = myGlobalData.vPozicIgrok13(i5, 5)
                                                                                                ' vCountS is a shared field on myGlobalData, not a
                                                                                                ' local, and here it serves as a one-shot match
                                                                                                ' flag. It is zeroed before each test, so nothing
                                                                                                ' left by an earlier row or an earlier call carries
                                                                                                ' into this one. After a successful return it is
                                                                                                ' left at 1.
                                                                                                myGlobalData.vCountS = 0
                                                                                                ' The first test asks whether the 20 position lies
                                                                                                ' in the inner row's columns 3..5. Example: pos20 =
                                                                                                ' 7 with next13 columns 3..5 = 5, 7, 9 raises the
                                                                                                ' counter to 1. pos20 = 8 leaves it at 0, and this
                                                                                                ' inner row is dropped.
                                                                                                If myGlobalData.vCountS = 0 Then
                                                                                                    Select Case pos20
                                                                                                        Case next13c3, next13c4, next13c5
                                                                                                            f1 = True
                                                                                                        Case Else
                                                                                                            f1 = False
                                                                                                    End Select
                                                                                                    If f1 Then
                                                                                                        ' The counter can only reach 1 here, since it was
                                                                                                        ' zeroed just before and is raised at most once.
                                                                                                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' Passing here means pos20 sits in column 3, 4 or 5
                                                                                                ' of this next 13 row. The counter is zeroed again
                                                                                                ' so that the following tests count only matches of
                                                                                                ' pos15c1 or pos15c2.
                                                                                                If myGlobalData.vCountS = 1 Then
                                                                                                    myGlobalData.vCountS = 0
                                                                                                    If myGlobalData.vCountS = 0 Then
                                                                                                        ' A pos15c1 equal to pos20 is skipped so the
                                                                                                        ' position already counted in the first test cannot
                                                                                                        ' also satisfy the second. Example: pos20 = 7,
                                                                                                        ' next13 columns 3..5 = 7, 9, 11, pos15c1 = 7,
                                                                                                        ' pos15c2 = 9. Column 1 is skipped, pos15c2 matches,
                                                                                                        ' and the counter ends at 1.
                                                                                                        If pos15c1 <> pos20 Then
                                                                                                            ' Membership in the inner row's columns 3..5 again
                                                                                                            ' decides whether pos15c1 counts.
                                                                                                            Select Case pos15c1
                                                                                                                Case next13c3, next13c4, next13c5
                                                                                                                    f1 = True
                                                                                                                Case Else
                                                                                                                    f1 = False
                                                                                                            End Select
                                                                                                            If f1 Then
                                                                                                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' pos15c2 is tested only when pos15c1 did not match,
                                                                                                    ' so the counter never goes past 1 and the equality
                                                                                                    ' test that follows is exact.
                                                                                                    If myGlobalData.vCountS = 0 Then
                                                                                                        ' Example: pos20 = 7, next13 columns 3..5 = 7, 9,
                                                                                                        ' 11, pos15c1 = 3 and pos15c2 = 11. Column 1 does
                                                                                                        ' not match, column 2 does, and the counter ends at
                                                                                                        ' 1.
                                                                                                        If pos15c2 <> pos20 Then
                                                                                                            Select Case pos15c2
                                                                                                                Case next13c3, next13c4, next13c5
                                                                                                                    f1 = True
                                                                                                                Case Else
                                                                                                                    f1 = False
                                                                                                            End Select
                                                                                                            If f1 Then
                                                                                                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' A count of 1 here means two things. pos20 matched,
                                                                                                    ' and at least one of pos15c1 and pos15c2, other
                                                                                                    ' than pos20, lies in the inner row's columns 3..5.
                                                                                                    ' When both miss, the counter stays 0 and the next
                                                                                                    ' inner 13 row is tried.
                                                                                                    If myGlobalData.vCountS = 1 Then
                                                                                                        ' Columns 8 and 9 of the inner row join columns 3..5
                                                                                                        ' in the final gate. As in the outer gate, the terms
                                                                                                        ' are joined with And, so all five calls run.
                                                                                                        next13c8 = myGlobalData.vPozicIgrok13(i5, 8)
                                                                                                        next13c9 = myGlobalData.vPozicIgrok13(i5, 9)
                                                                                                        ' Columns 3, 4, 5, 8 and 9 of the next 13 row must
                                                                                                        ' all pass. Its column 0 was already required to be
                                                                                                        ' one of columns 1..3 of the 12 row.
                                                                                                        If myGlobalData.f2.fAdvantage_loss(next13c3) = False And myGlobalData.f2.fAdvantage_loss(next13c4) = False _
                                                                                                        And myGlobalData.f2.fAdvantage_loss(next13c5) = False And myGlobalData.f2.fAdvantage_loss(next13c8) = False And myGlobalData.f2.fAdvantage_loss(next13c9) = False Then
                                                                                                            ' Both branches write the table-24 position to
                                                                                                            ' myGlobalData.vPozicIgrok, not the 13, 20, 15 or 12
                                                                                                            ' position. Rows are tried in table order at every
                                                                                                            ' level and the first combination that passes wins,
                                                                                                            ' so reordering any table can change the move
                                                                                                            ' chosen.
                                                                                                            myGlobalData.vPozicIgrok = pos24
                                                                                                            ' This method only ever sets vFlag3 to 1 and never
                                                                                                            ' clears it. Its value after the call reflects this
                                                                                                            ' call only if it was 0 beforehand.
                                                                                                            vFlag3 = 1
                                                                                                            ' Returning here skips every remaining row at every
                                                                                                            ' level and leaves vCountS at 1.
                                                                                                            Exit Sub '!!!
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next '13
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next '12
                                                                End If
                                                            End If
                                                        End If
                                                    Next '15
                                                End If
                                            End If
                                        End If
                                    End If
                                Next '24
                            End If
                        End If
                    Next '20
                End If
            Next '13
        End If
        ' This branch mirrors the n = 2 branch step for step. It uses the vPozicProtivnik tables
        ' and fAdvantage_prize_4Z in place of fAdvantage_loss, with the same "= False" sense. A
        ' change to one branch's chain usually needs the same change in the other.
        If n = 1 Then
            'австро-венгрия
            'австро-венгрия захватывает 2-е, не давая противнику захватить 3-е
            For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' The same six columns are read from vPozicProtivnik13. The outer set built from
                ' columns 0, 3, 4 and 5 plays the same role as on the n = 2 side.
                pos13c0 = myGlobalData.vPozicProtivnik13(i1, 0)
                pos13c3 = myGlobalData.vPozicProtivnik13(i1, 3)
                pos13c4 = myGlobalData.vPozicProtivnik13(i1, 4)
                pos13c5 = myGlobalData.vPozicProtivnik13(i1, 5)
                pos13c8 = (myGlobalData.vPozicProtivnik13(i1, 8))
                pos13c9 = myGlobalData.vPozicProtivnik13(i1, 9)
                ' All six positions of the 13 row must give fAdvantage_prize_4Z = False before
                ' anything deeper is scanned.
                If myGlobalData.f2.fAdvantage_prize_4Z(pos13c0) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c3) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c5) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c8) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c9) = False Then
                    ' Table 20 here is vPozicProtivnik20, bounded by vNumPozicProtivnik20. The
                    ' bound is fixed once the loop starts.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        ' pos20 is reset for each 20 row before its column 0 is tested, as on the
                        ' n = 2 side.
                        pos20 = -1
                        curPos = myGlobalData.vPozicProtivnik20(i2, 0)
                        Select Case curPos
                            Case pos13c0, pos13c3, pos13c4, pos13c5
                                f1 = True
                            Case Else
                                f1 = False
                        End Select
                        If f1 Then
                            pos20c1 = myGlobalData.vPozicProtivnik20(i2, 1)
                            pos20c3 = myGlobalData.vPozicProtivnik20(i2, 3)
                            pos20c4 = myGlobalData.vPozicProtivnik20(i2, 4)
                            pos20c5 = myGlobalData.vPozicProtivnik20(i2, 5)
                            ' Column 1 of the 20 row is the only column tested before pos20 is
                            ' set. The n = 2 side makes the same test with fAdvantage_loss.
                            If myGlobalData.f2.fAdvantage_prize_4Z(pos20c1) = False Then
                                ' The copy is taken before the 24 loop reuses curPos.
                                pos20 = curPos
                                For i6 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    curPos = myGlobalData.vPozicProtivnik24(i6, 0)
                                    ' As on the n = 2 side, the 24 position must differ from pos20
                                    ' and lie in the outer set.
                                    If curPos <> pos20 Then
                                        ' This branch writes f1 where the n = 2 branch writes f2.
                                        ' The flag is read right after it is set, so the behaviour
                                        ' is the same.
                                        Select Case curPos
                                            Case pos13c0, pos13c3, pos13c4, pos13c5
                                                f1 = True
                                            Case Else
                                                f1 = False
                                        End Select
                                        If f1 Then
                                            ' Columns 1..5 of the 24 row are read in the same
                                            ' order as on the n = 2 side. Column 3 serves only as
                                            ' the fallback match against the 20 row.
                                            pos24c1 = myGlobalData.vPozicProtivnik24(i6, 1)
                                            pos24c4 = myGlobalData.vPozicProtivnik24(i6, 4)
                                            pos24c5 = myGlobalData.vPozicProtivnik24(i6, 5)
                                            pos24c2 = myGlobalData.vPozicProtivnik24(i6, 2)
                                            ' In the test that follows, the three fAdvantage_prize
                                            ' calls take the same argument pattern as
                                            ' fNotToLoseAdvantage on the n = 2 side: a neighbour,
                                            ' column 2, then -1 and 0.
                                            pos24c3 = myGlobalData.vPozicProtivnik24(i6, 3)
                                            ' Here the pairing test is fAdvantage_prize = False.
                                            ' It is the counterpart of fNotToLoseAdvantage = True
                                            ' on the n = 2 side.
                                            If myGlobalData.f2.fAdvantage_prize_4Z(pos24c1) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c5) = False And myGlobalData.f2.fAdvantage_prize(pos24c1, pos24c2, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(pos24c4, pos24c2, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(pos24c5, pos24c2, -1, 0) = False Then
                                                ' found24 is reset for each 24 row, so a match from
                                                ' a previous row cannot skip the two tests below.
                                                found24 = 0
                                                ' Column 2 is preferred over column 3 when both
                                                ' appear among pos20c3..pos20c5. The unmatched
                                                ' column becomes other24.
                                                If found24 = 0 Then
                                                    Select Case pos24c2
                                                        Case pos20c3, pos20c4, pos20c5
                                                            f1 = True
                                                        Case Else
                                                            f1 = False
                                                    End Select
                                                    If f1 Then
                                                        found24 = 1
                                                        chosen24 = pos24c2
                                                        other24 = pos24c3
                                                    End If
                                                End If
                                                If found24 = 0 Then
                                                    Select Case pos24c3
                                                        Case pos20c3, pos20c4, pos20c5
                                                            f1 = True
                                                        Case Else
                                                            f1 = False
                                                    End Select
                                                    If f1 Then
                                                        found24 = 1
                                                        chosen24 = pos24c3
                                                        other24 = pos24c2
                                                    End If
                                                End If
                                                ' Table 15 is scanned only when column 2 or column 3
                                                ' matched the 20 row.
                                                If found24 = 1 Then
                                                    pos24 = curPos
                                                    For i3 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                        curPos = myGlobalData.vPozicProtivnik15(i3, 0)
                                                        ' The 15 position must differ from both pos20 and
                                                        ' pos24 and, as tested next, lie in the outer set.
                                                        If curPos <> pos20 And curPos <> pos24 Then
                                                            ' f1 is written here where the n = 2 branch writes
                                                            ' f2. It is read at once, so the result is the same.
                                                            Select Case curPos
                                                                Case pos13c0, pos13c3, pos13c4, pos13c5
                                                                    f1 = True
                                                                Case Else
                                                                    f1 = False
                                                            End Select
                                                            If f1 Then
                                                                pos15c1 = myGlobalData.vPozicProtivnik15(i3, 1)
                                                                pos15c2 = myGlobalData.vPozicProtivnik15(i3, 2)
                                                                pos15c6 = myGlobalData.vPozicProtivnik15(i3, 6)
                                                                pos15c7 = myGlobalData.vPozicProtivnik15(i3, 7)
                                                                pos15c3 = myGlobalData.vPozicProtivnik15(i3, 3)
                                                                ' This adds column 2 of the 24 row to the
                                                                ' fAdvantage_prize_4Z test. It also requires column
                                                                ' 3 of the 15 row to equal other24, the column of
                                                                ' the 24 row that was not matched against pos20.
                                                                If myGlobalData.f2.fAdvantage_prize_4Z(pos24c1) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c5) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c2) = False And pos15c3 = other24 Then
                                                                    ' pos15 is kept so that the 12 loop can match rows
                                                                    ' on column 0 after curPos is overwritten.
                                                                    pos15 = curPos
                                                                    For i4 As Integer = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                        curPos = myGlobalData.vPozicProtivnik12(i4, 0)
                                                                        ' Every matching 12 row is tried in table order, as
                                                                        ' on the n = 2 side.
                                                                        If curPos = pos15 Then
                                                                            pos12c1 = myGlobalData.vPozicProtivnik12(i4, 1)
                                                                            pos12c2 = myGlobalData.vPozicProtivnik12(i4, 2)
                                                                            pos12c3 = myGlobalData.vPozicProtivnik12(i4, 3)
                                                                            ' found12 is reset for each matching 12 row, so
                                                                            ' chosen12 always comes from the current row.
                                                                            found12 = 0
                                                                            ' pos24c4 is preferred over pos24c5 for chosen12
                                                                            ' when both appear among columns 1..3 of the 12 row.
                                                                            If found12 = 0 Then
                                                                                Select Case pos24c4
                                                                                    Case pos12c1, pos12c2, pos12c3
                                                                                        f1 = True
                                                                                    Case Else
                                                                                        f1 = False
                                                                                End Select
                                                                                If f1 Then
                                                                                    found12 = 1
                                                                                    chosen12 = pos24c4
                                                                                End If
                                                                            End If
                                                                            If found12 = 0 Then
                                                                                Select Case pos24c5
                                                                                    Case pos12c1, pos12c2, pos12c3
                                                                                        f1 = True
                                                                                    Case Else
                                                                                        f1 = False
                                                                                End Select
                                                                                If f1 Then
                                                                                    found12 = 1
                                                                                    chosen12 = pos24c5
                                                                                End If
                                                                            End If
                                                                            ' Columns 4 and 5 are read only once chosen12 is
                                                                            ' set. All five columns 1..5 must then pass
                                                                            ' fAdvantage_prize_4Z.
                                                                            If found12 = 1 Then
                                                                                pos12c4 = myGlobalData.vPozicProtivnik12(i4, 4)
                                                                                pos12c5 = myGlobalData.vPozicProtivnik12(i4, 5)
                                                                                ' The gate spans two lines through a line
                                                                                ' continuation. It is one condition joined by And,
                                                                                ' so all five calls run.
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(pos12c1) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos12c2) = False _
                                                                            And myGlobalData.f2.fAdvantage_prize_4Z(pos12c3) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos12c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos12c5) = False Then
                                                                                    ' The table is scanned again from row 0 with its own
                                                                                    ' index, and the outer row's values are left
                                                                                    ' untouched.
                                                                                    For i5 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                                                                                        curPos = myGlobalData.vPozicProtivnik13(i5, 0)
                                                                                        ' The 13 row for chosen12 is skipped. The next 13
                                                                                        ' row must be a different position from columns 1..3
                                                                                        ' of the 12 row.
                                                                                        If curPos <> chosen12 Then
                                                                                            Select Case curPos
                                                                                                Case pos12c1, pos12c2, pos12c3
                                                                                                    f1 = True
                                                                                                Case Else
                                                                                                    f1 = False
                                                                                            End Select
                                                                                            If f1 Then
                                                                                                ' Columns 3..5 of the inner row form the set for the
                                                                                                ' counting tests.
                                                                                                next13c3 = myGlobalData.vPozicProtivnik13(i5, 3)
                                                                                                next13c4 = myGlobalData.vPozicProtivnik13(i5, 4)
                                                                                                next13c5 = myGlobalData.vPozicProtivnik13(i5, 5)
                                                                                                ' This is the same one-shot use of the shared
                                                                                                ' vCountS as on the n = 2 side. It is zeroed before
                                                                                                ' each test, and a successful return leaves it at 1.
                                                                                                myGlobalData.vCountS = 0
                                                                                                If myGlobalData.vCountS = 0 Then
                                                                                                    ' pos20 must lie in the inner row's columns 3..5
                                                                                                    ' before pos15c1 and pos15c2 are tested.
                                                                                                    Select Case pos20
                                                                                                        Case next13c3, next13c4, next13c5
                                                                                                            f1 = True
                                                                                                        Case Else
                                                                                                            f1 = False
                                                                                                    End Select
                                                                                                    If f1 Then
                                                                                                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                    End If
                                                                                                End If
                                                                                                If myGlobalData.vCountS = 1 Then
                                                                                                    ' The counter is zeroed again so that the next two
                                                                                                    ' tests count only a match of pos15c1 or pos15c2.
                                                                                                    myGlobalData.vCountS = 0
                                                                                                    If myGlobalData.vCountS = 0 Then
                                                                                                        ' pos15c1 is skipped when it equals pos20, so the
                                                                                                        ' position already counted in the first test cannot
                                                                                                        ' also satisfy this one.
                                                                                                        If pos15c1 <> pos20 Then
                                                                                                            Select Case pos15c1
                                                                                                                Case next13c3, next13c4, next13c5
                                                                                                                    f1 = True
                                                                                                                Case Else
                                                                                                                    f1 = False
                                                                                                            End Select
                                                                                                            If f1 Then
                                                                                                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' pos15c2 is tested only when pos15c1 did not match,
                                                                                                    ' which keeps the counter at 0 or 1.
                                                                                                    If myGlobalData.vCountS = 0 Then
                                                                                                        ' pos15c2 is skipped when it equals pos20, for the
                                                                                                        ' same reason as pos15c1.
                                                                                                        If pos15c2 <> pos20 Then
                                                                                                            Select Case pos15c2
                                                                                                                Case next13c3, next13c4, next13c5
                                                                                                                    f1 = True
                                                                                                                Case Else
                                                                                                                    f1 = False
                                                                                                            End Select
                                                                                                            If f1 Then
                                                                                                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' Only a count of 1 reaches the final gate on
                                                                                                    ' columns 3, 4, 5, 8 and 9 of the inner row.
                                                                                                    If myGlobalData.vCountS = 1 Then
                                                                                                        next13c8 = myGlobalData.vPozicProtivnik13(i5, 8)
                                                                                                        next13c9 = myGlobalData.vPozicProtivnik13(i5, 9)
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(next13c3) = False And myGlobalData.f2.fAdvantage_prize_4Z(next13c4) = False _
                                                                                                        And myGlobalData.f2.fAdvantage_prize_4Z(next13c5) = False And myGlobalData.f2.fAdvantage_prize_4Z(next13c8) = False And myGlobalData.f2.fAdvantage_prize_4Z(next13c9) = False Then
                                                                                                            ' This branch scans the vPozicProtivnik tables, yet
                                                                                                            ' it stores the chosen table-24 position in
                                                                                                            ' myGlobalData.vPozicIgrok, the same slot the n = 2
                                                                                                            ' branch fills.
                                                                                                            myGlobalData.vPozicIgrok = pos24
                                                                                                            ' As on the n = 2 side, vFlag3 is only ever set
                                                                                                            ' here, never cleared, and returning leaves vCountS
                                                                                                            ' at 1.
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub '!!!
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next '13
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next '12
                                                                End If
                                                            End If
                                                        End If
                                                    Next '15
                                                End If
                                            End If
                                        End If
                                    End If
                                Next '24
                            End If
                        End If
                    Next '20
                End If
            Next '13
        End If
    End Sub
    ''' <summary>
    ''' This uses only the vPozicProtivnik tables. It looks for a table-30 position that appears in
    ''' column 0, 3, 4 or 5 of a 13 row but is not that row's column 1. The position also needs a
    ''' table-20 row whose column 1 passes. Another position of the same 13 row must then appear in
    ''' table 24 with passing neighbours. The first such table-30 position becomes the move.
    ''' </summary>
    Private Sub fProtection_1_4_3()
        ' pos13c1 is read only to exclude a table-30 candidate. The loop indexes are declared here
        ' rather than in the For statements, so they are plain locals of the method.
        Dim pos13c0, pos24c1, pos20c1, pos13c3, pos24c4, pos13c4, pos24c5, pos13c5, pos24c2, pos13c9, pos13c1 As Integer
        Dim pos13c8, i13, i30, i20, i24 As Integer
        ' flag20 is an Integer used as a 0/1 flag in both membership tests. It serves first for
        ' the table-30 candidate, then for each table-24 position.
        Dim flag20 As Integer
        ' Each 13 row is tried in table order. The first 13 row that leads to a passing chain
        ' decides the move.
        For i13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
            pos13c0 = myGlobalData.vPozicProtivnik13(i13, 0)
            pos13c3 = myGlobalData.vPozicProtivnik13(i13, 3)
            pos13c4 = myGlobalData.vPozicProtivnik13(i13, 4)
            pos13c5 = myGlobalData.vPozicProtivnik13(i13, 5)
            pos13c8 = myGlobalData.vPozicProtivnik13(i13, 8)
            pos13c9 = myGlobalData.vPozicProtivnik13(i13, 9)
            ' The gate below joins six fAdvantage_prize_4Z calls with And, so every call runs for
            ' each 13 row.
            pos13c1 = myGlobalData.vPozicProtivnik13(i13, 1)
            ' Column 1 of the 13 row is not part of this gate. It is used only to exclude a
            ' candidate below.
            If myGlobalData.f2.fAdvantage_prize_4Z(pos13c0) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c3) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c5) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c8) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos13c9) = False Then
                ' Table 30 is scanned in full for each 13 row that passes its gate.
                For i30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' vPos1_1 and vPos2_1 are shared fields on myGlobalData, not locals. vPos1_1
                    ' is overwritten by every inner loop, so the candidate is kept in vPos2_1,
                    ' which is reset to -1 for each table-30 row. Both fields keep their last
                    ' values after the method returns.
                    myGlobalData.vPos2_1 = -1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(i30, 0)
                    ' A table-30 position equal to column 1 of the 13 row is rejected before the
                    ' membership test.
                    If pos13c1 <> myGlobalData.vPos1_1 Then
                        ' Example: 13-row columns 0, 1, 3, 4, 5 = 10, 11, 11, 12, 13. A table-30
                        ' position of 11 is rejected by the column-1 check, even though it also
                        ' appears in column 3, while 12 passes both tests.
                        Select Case myGlobalData.vPos1_1
                            Case pos13c0, pos13c3, pos13c4, pos13c5
                                flag20 = 1
                            Case Else
                                flag20 = 0
                        End Select
                        If flag20 = 1 Then
                            ' The candidate is copied into vPos2_1 before the 20 loop overwrites
                            ' vPos1_1.
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                            ' Table 20 is searched for rows whose column 0 equals the candidate. A
                            ' candidate with no such row yields no move.
                            For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(i20, 0)
                                ' Every table-20 row with the same column 0 runs the table-24 scan
                                ' again. Repeated rows repeat the work but give the same outcome.
                                If myGlobalData.vPos1_1 = myGlobalData.vPos2_1 Then
                                    pos20c1 = myGlobalData.vPozicProtivnik20(i20, 1)
                                    ' Only column 1 of the 20 row is tested, as in fCombo8. Its
                                    ' columns 3..5 are not used in this method.
                                    If myGlobalData.f2.fAdvantage_prize_4Z(pos20c1) = False Then
                                        ' Table 24 is scanned in full for each 20 row that passes.
                                        For i24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(i24, 0)
                                            ' The table-24 row must name a different position of
                                            ' the same 13 row than the candidate in vPos2_1.
                                            If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                                ' Continuing the example above: with candidate 12, a
                                                ' 24 row at 12 is skipped, and a 24 row at 10 passes
                                                ' membership in 10, 11, 12, 13.
                                                Select Case myGlobalData.vPos1_1
                                                    Case pos13c0, pos13c3, pos13c4, pos13c5
                                                        flag20 = 1
                                                    Case Else
                                                        flag20 = 0
                                                End Select
                                                If flag20 = 1 Then
                                                    ' Columns 1, 4 and 5 of the 24 row are the only
                                                    ' values passed to fAdvantage_prize_4Z at this
                                                    ' level.
                                                    pos24c1 = myGlobalData.vPozicProtivnik24(i24, 1)
                                                    pos24c4 = myGlobalData.vPozicProtivnik24(i24, 4)
                                                    pos24c5 = myGlobalData.vPozicProtivnik24(i24, 5)
                                                    pos24c2 = myGlobalData.vPozicProtivnik24(i24, 2)
                                                    ' Only columns 1, 4 and 5 of the table-24 row are
                                                    ' tested here. Unlike fCombo8, no pairing test and
                                                    ' no link to a 15 or 12 row is required.
                                                    If myGlobalData.f2.fAdvantage_prize_4Z(pos24c1) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c4) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24c5) = False Then
                                                        ' The stored move is the table-30 candidate held in
                                                        ' vPos2_1, not the table-24 position that confirmed
                                                        ' it. The first passing combination in table order
                                                        ' wins.
                                                        myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                        ' vFlag3 is set only on success and is not cleared
                                                        ' on failure, as in fCombo8. Exit Sub skips every
                                                        ' remaining row at all four levels.
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        Next '24
                                    End If
                                End If
                            Next '20
                        End If
                    End If
                Next '30
            End If
        Next '13
    End Sub
End Class

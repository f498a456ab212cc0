Partial Public Class myPriv1

    ''' <summary>
    ''' Looks two moves ahead through the 24, 15 and 27 tables. With n = 2 it searches the
    ''' vPozicIgrok tables and screens values with fAdvantage_loss. With n = 1 it searches the
    ''' vPozicProtivnik tables with fAdvantage_prize_4Z. Any other n does nothing. For the first
    ''' combination that passes every check, it writes the target to myGlobalData.vPozicIgrok,
    ''' sets vFlag3 to 1 and returns. If none passes, neither is touched. A table count of 0
    ''' makes its loop run zero times, and only the first vNum rows of each table are read.
    ''' </summary>
    Private Sub fCombo155(ByVal n As Integer)
        'посмотреть на карту глубже на 2 хода 24+1+1+1+4
        'n=2 - 4+1+1+1+4; n=1 - 4+1+1+1+4

        ' +,8 - 8 11 12 22  4,8
        ' +11 - 11 12 22  4,8 3,12
        ' +12 - 12 22  4,8 3,12 5,4
        ' +22 - 22  4,8 3,12 5,4 8,4
        ' +4,8 -  4,8 3,12 5,4 8,4 3,16
        ' +3,12 -  3,12 5,4 8,4 3,16 6,7
        ' +5,4 -  5,4 8,4 3,16 6,7 6,10
        ' +8,4 -  8,4 3,16 6,7 6,10  7,8

        Dim vKey As Integer
        ' These are declared once per call, not per row, so a value from an earlier row
        ' survives until it is overwritten. Each read of vBoo2, vBoo3, vBoo4 and vBoo44 below
        ' comes after an assignment on the same path.
        Dim vBoo1, vBoo2, vBoo3, vBoo4, vBoo44 As Integer

        ' The chain runs as follows. A 24-row (D) gives the target vDOst. A 15-row keyed by
        ' vDOst gives A. A 15-row keyed by either linked key of A gives B. A 27-row keyed by
        ' B's key gives V. A 15-row keyed by either linked key of V gives C. A 15-row keyed by
        ' either linked key of C gives E. Every level rescans its whole table, so the work
        ' grows with the product of the row counts.
        If n = 2 Then
            'проверить дага 3,12
            For ii = 0 To myGlobalData.vNumPozicIgrok24 - 1
                ' Columns of a 24-row: 0 is the target, while 1, 4 and 5 are screened for
                ' advantage loss. Columns 2 and 3 form a pair that later levels must not
                ' reuse. The trailing numbers are example values and are not used by the code.
                Dim vD0M As Integer = myGlobalData.vPozicIgrok24(ii, 1) ' 8
                ' vD1 is the second of the three screened D values. With the example row, 8, 11
                ' and 12 must each give False from fAdvantage_loss before any 15-row is read. A
                ' rejected D row therefore costs no table work below it.
                Dim vD1 As Integer = myGlobalData.vPozicIgrok24(ii, 4) ' 11
                ' vD2 is the last screened value. vD0M, vD1 and vD2 are not read again after this
                ' screen, so they decide only whether the D row is tried, not which rows match
                ' later.
                Dim vD2 As Integer = myGlobalData.vPozicIgrok24(ii, 5) ' 12

                ' vD10 and vD11 are the D pair. Each later column-3 value (vA2, vB2, vC2 and vE2)
                ' is compared with both of them, and V's columns 3 and 4 are compared with them as
                ' a pair.
                Dim vD10 As Integer = myGlobalData.vPozicIgrok24(ii, 2) ' 4
                ' With the example pair 4 and 8, a 15-row whose column 3 is 4 or 8 is rejected at
                ' every level. A V row whose columns 3 and 4 hold 4,8 or 8,4 is passed over.
                Dim vD11 As Integer = myGlobalData.vPozicIgrok24(ii, 3) ' 8
                ' vDOst ties the D row to the chain. It is the key the A level looks for, the
                ' value given to fCourseIsResolved_2 and fCheck_DangerousCagesAtDagger, and the
                ' value stored on success. With the example row it is 22, so only 15-rows keyed 22
                ' can serve as A.
                Dim vDOst As Integer = myGlobalData.vPozicIgrok24(ii, 0) ' 22

                ' And does not short-circuit, so all three checks run even after one returns
                ' True. A True from any of them drops the whole D row.
                If myGlobalData.f2.fAdvantage_loss(vD0M) = False And myGlobalData.f2.fAdvantage_loss(vD1) = False And myGlobalData.f2.fAdvantage_loss(vD2) = False Then

                    ' For each D row that survives the screen, the whole 15 table is scanned from
                    ' row 0. As in any VB For loop, the upper bound vNumPozicIgrok15 - 1 is
                    ' evaluated once, when the loop starts.
                    For iip = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' Column 0 of each 15-row is its key. A row with any other key falls
                        ' through the Select without entering a Case, so it costs only this read.
                        vKey = myGlobalData.vPozicIgrok15(iip, 0)
                        ' A single Case makes this an equality filter: only rows keyed by
                        ' vDOst go on. Several matching rows are each tried, in table order.
                        Select Case vKey
                            ' vDOst is read again for each D row, so the same 15-row can act as A
                            ' for several D rows that share a target.
                            Case vDOst
                                ' The Case matched, so vA10 equals vDOst here. With the example
                                ' values both are 22.
                                Dim vA10 As Integer = myGlobalData.vPozicIgrok15(iip, 0) '22
                                ' Columns of a 15-row: 0 is the key, and 1 and 2 are the
                                ' linked keys followed at the next level. Column 3 holds a
                                ' value that must not clash with earlier levels, and 6 and 7
                                ' are screened. Columns 4 and 5 are not read.
                                Dim vA11 As Integer = myGlobalData.vPozicIgrok15(iip, 1) '12
                                ' vA11 and vA12 are the two keys that the B level searches for.
                                ' With the example values 12 and 8, any 15-row keyed 12 or 8 can
                                ' serve as B.
                                Dim vA12 As Integer = myGlobalData.vPozicIgrok15(iip, 2) '8
                                ' vA13 and vA14 are A's pair from columns 6 and 7. They are
                                ' screened just below and kept for the C level, where a C row with
                                ' the same pair in either order is passed over.
                                Dim vA13 As Integer = myGlobalData.vPozicIgrok15(iip, 6) '7
                                ' With the example pair 7 and 8, fAdvantage_loss must return False
                                ' for both. Later, a C row whose columns 6 and 7 hold 7,8 or 8,7
                                ' is skipped.
                                Dim vA14 As Integer = myGlobalData.vPozicIgrok15(iip, 7) '8
                                ' vA2 is A's column 3. The example value 11 passes against the
                                ' pair 4,8. After that, 11 is a value that V's pair, vB2, vC2 and
                                ' vE2 must all avoid.
                                Dim vA2 As Integer = myGlobalData.vPozicIgrok15(iip, 3) '11

                                ' vA2 must differ from both members of the D pair.
                                If vA2 <> vD10 And vA2 <> vD11 And myGlobalData.f2.fAdvantage_loss(vA13) = False And myGlobalData.f2.fAdvantage_loss(vA14) = False Then

                                    ' The B scan restarts at row 0, so it can reach the A row
                                    ' itself when that row's key equals its own column 1 or 2.
                                    ' Such a row cannot pass as B, because its vB2 equals vA2 and
                                    ' the test below rejects it.
                                    For iiq = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' This read replaces the key that selected A. The A values
                                        ' are already copied into vA10 through vA2, so no later
                                        ' step needs the old key.
                                        vKey = myGlobalData.vPozicIgrok15(iiq, 0)
                                        ' With vA11 = 12 and vA12 = 8, rows keyed 12 and rows
                                        ' keyed 8 both enter, in table order. Each one is followed
                                        ' through every deeper level before the next row is read.
                                        Select Case vKey
                                            ' A row matches when its key equals either linked
                                            ' key of A. The side it matches decides which key
                                            ' becomes vBoo1.
                                            Case vA11, vA12
                                                ' vB10 is the key just matched, so it equals vA11 or
                                                ' vA12. It is the only B value that leads onward:
                                                ' the 27 table is searched for rows keyed vB10.
                                                Dim vB10 As Integer = myGlobalData.vPozicIgrok15(iiq, 0)
                                                ' vB11 and vB12 are not used to find the next level.
                                                ' They are read only at the end, where E's linked
                                                ' keys are compared with them.
                                                Dim vB11 As Integer = myGlobalData.vPozicIgrok15(iiq, 1)
                                                ' That final comparison closes the chain. B's linked
                                                ' keys must meet E's, so a combination whose E row
                                                ' shares no key with B is dropped even when every
                                                ' screen passes.
                                                Dim vB12 As Integer = myGlobalData.vPozicIgrok15(iiq, 2)
                                                ' vB13 and vB14 are used only in the screen below.
                                                ' Unlike A's pair, B's pair is not compared with any
                                                ' later row.
                                                Dim vB13 As Integer = myGlobalData.vPozicIgrok15(iiq, 6) '7
                                                Dim vB14 As Integer = myGlobalData.vPozicIgrok15(iiq, 7) '8
                                                ' vB2 is B's column 3. Once it passes, it joins the
                                                ' exclusion list that V's pair, vC2 and vE2 are
                                                ' checked against.
                                                Dim vB2 As Integer = myGlobalData.vPozicIgrok15(iiq, 3)

                                                ' B adds vA2 to the values its column 3 must avoid.
                                                ' The exclusion list grows by one value at each
                                                ' level.
                                                If vB2 <> vD10 And vB2 <> vD11 And vB2 <> vA2 And myGlobalData.f2.fAdvantage_loss(vB13) = False And myGlobalData.f2.fAdvantage_loss(vB14) = False Then

                                                    ' The Case above already matched vA11 or vA12, so
                                                    ' one of the two tests sets vIs1. vBoo1 takes the
                                                    ' other linked key: with vA11 = 12 and vA12 = 8, a
                                                    ' row keyed 8 gives vBoo1 = 12. If vA11 = vA12, the
                                                    ' first test wins, with the same result.
                                                    Dim vIs1 As Integer = 0
                                                    ' vIs1 is declared with an initializer inside the
                                                    ' loop body, so it is reset to 0 for every B row. A
                                                    ' 1 left by an earlier row cannot skip these tests.
                                                    If vIs1 = 0 Then
                                                        ' Example: with vA11 = 12, vA12 = 8 and a B row
                                                        ' keyed 12, this test hits and vBoo1 becomes 8.
                                                        If vKey = vA11 Then
                                                            vBoo1 = vA12
                                                            vIs1 = 1
                                                        End If
                                                    End If
                                                    ' This test is reached with vIs1 still 0 only when
                                                    ' the first test missed, that is, when the B row is
                                                    ' keyed vA12.
                                                    If vIs1 = 0 Then
                                                        If vKey = vA12 Then
                                                            vBoo1 = vA11
                                                            vIs1 = 1
                                                        End If
                                                    End If

                                                    ' Every B row that gets this far has vIs1 = 1, so
                                                    ' each passing B row leads to one full scan of the
                                                    ' 27 table.
                                                    If vIs1 = 1 Then
                                                        '19
                                                        If True Then
                                                            ' If vNumPozicIgrok27 is 0, this loop does nothing,
                                                            ' no B row can lead further, and the n = 2 branch
                                                            ' stores no target.
                                                            For i = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                'оторвать 8,4
                                                                vKey = myGlobalData.vPozicIgrok27(i, 0)
                                                                ' Select Case evaluates vKey once, on entry. The
                                                                ' inner loops overwrite vKey afterwards without
                                                                ' changing which Case was taken.
                                                                Select Case vKey
                                                                    ' V is the only level taken from the 27 table. Its
                                                                    ' key must equal B's key, so with B keyed 12 only
                                                                    ' 27-rows keyed 12 are tried.
                                                                    Case vB10
                                                                        ' Columns of a 27-row: 0 is the key and equals B's
                                                                        ' key. Columns 1 and 2 are the linked keys for the C
                                                                        ' level, and 3 and 4 form a pair.
                                                                        Dim vV10 As Integer = myGlobalData.vPozicIgrok27(i, 0)
                                                                        ' vV11 and vV12 are the two keys that the C level
                                                                        ' searches for. Whichever one the C row does not
                                                                        ' match becomes vBoo2.
                                                                        Dim vV11 As Integer = myGlobalData.vPozicIgrok27(i, 1)
                                                                        Dim vV12 As Integer = myGlobalData.vPozicIgrok27(i, 2)
                                                                        ' vV13 and vV14 are V's pair. They are compared as a
                                                                        ' pair with D's pair, and each one separately with
                                                                        ' vA2 and vB2. After that, both join the values that
                                                                        ' vC2 and vE2 must avoid.
                                                                        Dim vV13 As Integer = myGlobalData.vPozicIgrok27(i, 3)
                                                                        Dim vV14 As Integer = myGlobalData.vPozicIgrok27(i, 4)

                                                                        ' A V row whose pair equals the D pair in either
                                                                        ' order, such as 4,8 or 8,4, falls into this empty
                                                                        ' branch and is passed over.
                                                                        If (vV13 = vD10 And vV14 = vD11) Or (vV13 = vD11 And vV14 = vD10) Then
                                                                            'нельзя трогать 4,7 - 8
                                                                        ElseIf (vV13 <> vA2 And vV14 <> vA2 And vV13 <> vB2 And vV14 <> vB2) Then
                                                                            'проверить 12 - тройка

                                                                            For iiw = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                'оторвать 11
                                                                                vKey = myGlobalData.vPozicIgrok15(iiw, 0)
                                                                                ' This C scan runs in full for every V row that
                                                                                ' passed. With vV11 = 8 and vV12 = 4, rows keyed 8
                                                                                ' and rows keyed 4 both enter.
                                                                                Select Case vKey
                                                                                    ' C is keyed by either linked key of V. The side
                                                                                    ' that matches decides vBoo2 below.
                                                                                    Case vV11, vV12
                                                                                        ' vC10 equals vV11 or vV12, whichever key was just
                                                                                        ' matched.
                                                                                        Dim vC10 As Integer = myGlobalData.vPozicIgrok15(iiw, 0)
                                                                                        ' vC11 and vC12 are C's linked keys. The E level
                                                                                        ' searches for rows keyed by either one, and the one
                                                                                        ' E does not match becomes vBoo3.
                                                                                        Dim vC11 As Integer = myGlobalData.vPozicIgrok15(iiw, 1)
                                                                                        Dim vC12 As Integer = myGlobalData.vPozicIgrok15(iiw, 2)
                                                                                        ' The pair test with A's pair comes before the
                                                                                        ' screen, so a C row that carries A's pair is
                                                                                        ' skipped without fAdvantage_loss being called on
                                                                                        ' vC13 or vC14.
                                                                                        Dim vC13 As Integer = myGlobalData.vPozicIgrok15(iiw, 6) '7
                                                                                        Dim vC14 As Integer = myGlobalData.vPozicIgrok15(iiw, 7) '8
                                                                                        ' vC2 is C's column 3. It must differ from six
                                                                                        ' values: vA2, the two D pair values, vB2 and the
                                                                                        ' two V pair values.
                                                                                        Dim vC2 As Integer = myGlobalData.vPozicIgrok15(iiw, 3)

                                                                                        ' This is the same either-order rule one level down:
                                                                                        ' a C row whose columns 6 and 7 equal A's pair is
                                                                                        ' passed over.
                                                                                        If (vC13 = vA13 And vC14 = vA14) Or (vC13 = vA14 And vC14 = vA13) Then
                                                                                            'нельзя трогать 4,7 - 8
                                                                                        ElseIf vC2 <> vA2 And vC2 <> vD10 And vC2 <> vD11 And vC2 <> vB2 And vC2 <> vV13 And vC2 <> vV14 And myGlobalData.f2.fAdvantage_loss(vC13) = False And myGlobalData.f2.fAdvantage_loss(vC14) = False Then
                                                                                            'проверить 17 силу со спины - 22 - пятерка

                                                                                            '7,8
                                                                                            '6,10
                                                                                            '6,7 - использование пятерок вместе

                                                                                            Dim vIs2 As Integer = 0
                                                                                            ' vBoo2 becomes V's other linked key, and it must
                                                                                            ' itself pass the screen before E is searched.
                                                                                            If vIs2 = 0 Then
                                                                                                ' vKey still holds the key of the current iiw row
                                                                                                ' here. The iiu loop below overwrites it, so this
                                                                                                ' comparison has to stay ahead of that loop. The
                                                                                                ' same holds at every level, because all loops share
                                                                                                ' one vKey.
                                                                                                If vKey = vV11 Then
                                                                                                    ' Example: with vV11 = 8, vV12 = 4 and a C row keyed
                                                                                                    ' 8, vBoo2 becomes 4.
                                                                                                    vBoo2 = vV12
                                                                                                    vIs2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This is reached with vIs2 still 0 only when the C
                                                                                            ' row is keyed vV12. If vV11 = vV12, the first test
                                                                                            ' has already set vIs2.
                                                                                            If vIs2 = 0 Then
                                                                                                If vKey = vV12 Then
                                                                                                    ' Example: with vV11 = 8, vV12 = 4 and a C row keyed
                                                                                                    ' 4, vBoo2 becomes 8.
                                                                                                    vBoo2 = vV11
                                                                                                    vIs2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' Like vIs1, vIs2 is reset by its initializer for
                                                                                            ' every C row, so the value tested here belongs to
                                                                                            ' the current row.
                                                                                            If vIs2 = 1 Then
                                                                                                ' A True for vBoo2 drops this C row before the E
                                                                                                ' scan, which saves a full pass over the 15 table.
                                                                                                If myGlobalData.f2.fAdvantage_loss(vBoo2) = False Then

                                                                                                    ' For each surviving C row the 15 table is scanned
                                                                                                    ' again from row 0. The 15 table is now scanned at
                                                                                                    ' four nested levels, A, B, C and E, inside a single
                                                                                                    ' D row.
                                                                                                    For iiu = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                        vKey = myGlobalData.vPozicIgrok15(iiu, 0)
                                                                                                        Select Case vKey
                                                                                                            ' E is keyed by either linked key of C.
                                                                                                            Case vC11, vC12
                                                                                                                ' vE10 equals vC11 or vC12, whichever key was just
                                                                                                                ' matched.
                                                                                                                Dim vE10 As Integer = myGlobalData.vPozicIgrok15(iiu, 0) '8
                                                                                                                ' vE11 and vE12 are E's linked keys. No further
                                                                                                                ' search uses them; they are only matched against
                                                                                                                ' vB11 and vB12 below.
                                                                                                                Dim vE11 As Integer = myGlobalData.vPozicIgrok15(iiu, 1) '12
                                                                                                                Dim vE12 As Integer = myGlobalData.vPozicIgrok15(iiu, 2) '4
                                                                                                                ' vE13 and vE14 are only screened. E has no pair
                                                                                                                ' test.
                                                                                                                Dim vE13 As Integer = myGlobalData.vPozicIgrok15(iiu, 6) '7
                                                                                                                Dim vE14 As Integer = myGlobalData.vPozicIgrok15(iiu, 7) '8
                                                                                                                ' vE2 is E's column 3 and is the last value checked
                                                                                                                ' against the exclusion list.
                                                                                                                Dim vE2 As Integer = myGlobalData.vPozicIgrok15(iiu, 3) '11

                                                                                                                ' vE2 must avoid all seven values gathered so far,
                                                                                                                ' including vC2.
                                                                                                                If vE2 <> vD10 And vE2 <> vD11 And vE2 <> vA2 And vE2 <> vB2 And vE2 <> vV13 And vE2 <> vV14 And vE2 <> vC2 And myGlobalData.f2.fAdvantage_loss(vE13) = False And myGlobalData.f2.fAdvantage_loss(vE14) = False Then

                                                                                                                    ' vBoo3 becomes C's other linked key and is screened
                                                                                                                    ' in the same way.
                                                                                                                    Dim vIs3 As Integer = 0
                                                                                                                    ' vIs3 starts at 0 for each E row. The Case above
                                                                                                                    ' matched vC11 or vC12, so one of the two tests
                                                                                                                    ' below hits.
                                                                                                                    If vIs3 = 0 Then
                                                                                                                        If vKey = vC11 Then
                                                                                                                            ' Example: with vC11 = 12, vC12 = 4 and an E row
                                                                                                                            ' keyed 12, vBoo3 becomes 4.
                                                                                                                            vBoo3 = vC12
                                                                                                                            vIs3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' This is reached with vIs3 still 0 only when the E
                                                                                                                    ' row is keyed vC12.
                                                                                                                    If vIs3 = 0 Then
                                                                                                                        If vKey = vC12 Then
                                                                                                                            ' Example: with vC11 = 12, vC12 = 4 and an E row
                                                                                                                            ' keyed 4, vBoo3 becomes 12.
                                                                                                                            vBoo3 = vC11
                                                                                                                            vIs3 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    ' Every passing E row has vIs3 = 1 here, so the
                                                                                                                    ' screen on vBoo3 is what actually decides.
                                                                                                                    If vIs3 = 1 Then
                                                                                                                        ' A True for vBoo3 drops only this E row. The scan
                                                                                                                        ' goes on with the next E row under the same C.
                                                                                                                        If myGlobalData.f2.fAdvantage_loss(vBoo3) = False Then

                                                                                                                            ' The four tests look for a linked key shared by E
                                                                                                                            ' and B. They try (vE11,vB11), (vE11,vB12),
                                                                                                                            ' (vE12,vB11), (vE12,vB12) in that order, and the
                                                                                                                            ' first hit wins. vBoo4 becomes B's other key and
                                                                                                                            ' vBoo44 becomes E's other key. For example, vB11 =
                                                                                                                            ' 12, vB12 = 8, vE11 = 12 and vE12 = 4 give vBoo4 =
                                                                                                                            ' 8 and vBoo44 = 4. If there is no shared key, vIs4
                                                                                                                            ' stays 0 and the row is dropped.
                                                                                                                            Dim vIs4 As Integer = 0
                                                                                                                            ' Each later test first checks that vIs4 is still 0,
                                                                                                                            ' so the first hit stops the rest. If E and B carry
                                                                                                                            ' the same two linked keys, such as 12 and 8 on
                                                                                                                            ' both, this first test hits and vBoo4 and vBoo44
                                                                                                                            ' are both 8.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE11 = vB11 Then
                                                                                                                                    vBoo4 = vB12
                                                                                                                                    vBoo44 = vE12
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' This second test compares E's first key with B's
                                                                                                                            ' second. Example: vB11 = 3, vB12 = 12, vE11 = 12
                                                                                                                            ' and vE12 = 5 give vBoo4 = 3 and vBoo44 = 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE11 = vB12 Then
                                                                                                                                    vBoo4 = vB11
                                                                                                                                    vBoo44 = vE12
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' This third test compares E's second key with B's
                                                                                                                            ' first. Example: vB11 = 12, vB12 = 3, vE11 = 5 and
                                                                                                                            ' vE12 = 12 give vBoo4 = 3 and vBoo44 = 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE12 = vB11 Then
                                                                                                                                    vBoo4 = vB12
                                                                                                                                    vBoo44 = vE11
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' This fourth test compares E's second key with B's
                                                                                                                            ' second. Example: vB11 = 3, vB12 = 12, vE11 = 5 and
                                                                                                                            ' vE12 = 12 miss the first three tests and give
                                                                                                                            ' vBoo4 = 3 and vBoo44 = 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE12 = vB12 Then
                                                                                                                                    vBoo4 = vB11
                                                                                                                                    vBoo44 = vE11
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' vIs4 is reset by its initializer for every E row,
                                                                                                                            ' so a shared key found for an earlier E row cannot
                                                                                                                            ' let this one through.
                                                                                                                            If vIs4 = 1 Then
                                                                                                                                ' Both leftover keys must pass the screen. A True
                                                                                                                                ' from either drops the combination.
                                                                                                                                If myGlobalData.f2.fAdvantage_loss(vBoo4) = False And myGlobalData.f2.fAdvantage_loss(vBoo44) = False Then
                                                                                                                                    ' VB's And binds tighter than Or, so the bracket
                                                                                                                                    ' reads (Igrok is "+" and vDOst is not reported
                                                                                                                                    ' dangerous) or Igrok is "0". Any other Igrok value
                                                                                                                                    ' rejects every target. And and Or do not
                                                                                                                                    ' short-circuit, so fCheck_DangerousCagesAtDagger is
                                                                                                                                    ' still called when Igrok is "0", and
                                                                                                                                    ' fCourseIsResolved_2 is called even when the
                                                                                                                                    ' bracket is False.
                                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vDOst, n) And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vDOst) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                                        ' Only the target from the outer 24-row is stored,
                                                                                                                                        ' and the rows met on the way are discarded. Exit
                                                                                                                                        ' Sub leaves every loop at once, so table order
                                                                                                                                        ' decides which target wins.
                                                                                                                                        myGlobalData.vPozicIgrok = vDOst
                                                                                                                                        ' This method sets vFlag3 to 1 and never sets it to
                                                                                                                                        ' 0, so a 1 from an earlier call remains when this
                                                                                                                                        ' call finds nothing.
                                                                                                                                        vFlag3 = 1
                                                                                                                                        ' Leaving here ends the search at the first full
                                                                                                                                        ' match. D rows later in the table, even ones with
                                                                                                                                        ' other targets, are never examined.
                                                                                                                                        Exit Sub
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
                                                                            Next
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
                    Next
                End If
            Next
        End If

        ' This mirrors the n = 2 branch over the opponent tables, with fAdvantage_prize_4Z in
        ' place of fAdvantage_loss. A True result drops a combination in the same way. Apart
        ' from the extra check at the end, the two branches must be changed together.
        If n = 1 Then
            'проверить дага 3,12
            For ii = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ' vPozicProtivnik24 is read with the same column layout as vPozicIgrok24. A change
                ' to the layout has to be made in both branches.
                Dim vD0M As Integer = myGlobalData.vPozicProtivnik24(ii, 1) ' 8
                Dim vD1 As Integer = myGlobalData.vPozicProtivnik24(ii, 4) ' 11
                Dim vD2 As Integer = myGlobalData.vPozicProtivnik24(ii, 5) ' 12

                ' vD10 and vD11 form the opponent D pair. They start the exclusion list for vA2,
                ' vB2, vC2 and vE2, and they are matched as a pair against V's columns 3 and 4.
                Dim vD10 As Integer = myGlobalData.vPozicProtivnik24(ii, 2) ' 4
                Dim vD11 As Integer = myGlobalData.vPozicProtivnik24(ii, 3) ' 8
                ' With the example row, vDOst = 22 selects the opponent 15-rows keyed 22 as A.
                Dim vDOst As Integer = myGlobalData.vPozicProtivnik24(ii, 0) ' 22

                ' All three screens run, because And does not short-circuit. A True from any
                ' of them drops the row.
                If myGlobalData.f2.fAdvantage_prize_4Z(vD0M) = False And myGlobalData.f2.fAdvantage_prize_4Z(vD1) = False And myGlobalData.f2.fAdvantage_prize_4Z(vD2) = False Then

                    ' The opponent 15 table is scanned once for each D row that passes
                    ' fAdvantage_prize_4Z. Its count, vNumPozicProtivnik15, bounds all four nested
                    ' scans in this branch.
                    For iip = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        vKey = myGlobalData.vPozicProtivnik15(iip, 0)
                        Select Case vKey
                            ' Only opponent 15-rows keyed by vDOst become A. Several such rows are
                            ' each tried, in table order.
                            Case vDOst
                                ' The Case matched, so vA10 equals vDOst.
                                Dim vA10 As Integer = myGlobalData.vPozicProtivnik15(iip, 0) '22
                                ' vA11 and vA12 are the keys that B rows must carry.
                                Dim vA11 As Integer = myGlobalData.vPozicProtivnik15(iip, 1) '12
                                Dim vA12 As Integer = myGlobalData.vPozicProtivnik15(iip, 2) '8
                                ' vA13 and vA14 are screened with fAdvantage_prize_4Z here and
                                ' later compared, as a pair in either order, with C's columns 6
                                ' and 7.
                                Dim vA13 As Integer = myGlobalData.vPozicProtivnik15(iip, 6) '7
                                Dim vA14 As Integer = myGlobalData.vPozicProtivnik15(iip, 7) '8
                                ' vA2 is the first column-3 value checked. When the D pair is 4,8,
                                ' vA2 must be neither 4 nor 8.
                                Dim vA2 As Integer = myGlobalData.vPozicProtivnik15(iip, 3) '11

                                ' vA2 must differ from both members of the D pair.
                                If vA2 <> vD10 And vA2 <> vD11 And myGlobalData.f2.fAdvantage_prize_4Z(vA13) = False And myGlobalData.f2.fAdvantage_prize_4Z(vA14) = False Then

                                    ' The B scan restarts at row 0. A row that served as A and
                                    ' also carries a matching key fails here, because its vB2
                                    ' equals vA2.
                                    For iiq = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        vKey = myGlobalData.vPozicProtivnik15(iiq, 0)
                                        Select Case vKey
                                            Case vA11, vA12
                                                ' vB10 equals vA11 or vA12 and is the key used to
                                                ' pick opponent 27-rows.
                                                Dim vB10 As Integer = myGlobalData.vPozicProtivnik15(iiq, 0)
                                                ' vB11 and vB12 are kept until the final shared-key
                                                ' step with E.
                                                Dim vB11 As Integer = myGlobalData.vPozicProtivnik15(iiq, 1)
                                                Dim vB12 As Integer = myGlobalData.vPozicProtivnik15(iiq, 2)
                                                ' vB13 and vB14 are only screened, with
                                                ' fAdvantage_prize_4Z.
                                                Dim vB13 As Integer = myGlobalData.vPozicProtivnik15(iiq, 6) '7
                                                Dim vB14 As Integer = myGlobalData.vPozicProtivnik15(iiq, 7) '8
                                                ' vB2 joins the values that V's pair, vC2 and vE2
                                                ' must avoid.
                                                Dim vB2 As Integer = myGlobalData.vPozicProtivnik15(iiq, 3)

                                                ' B's column 3 must also avoid vA2.
                                                If vB2 <> vD10 And vB2 <> vD11 And vB2 <> vA2 And myGlobalData.f2.fAdvantage_prize_4Z(vB13) = False And myGlobalData.f2.fAdvantage_prize_4Z(vB14) = False Then

                                                    ' The initializer resets vIs1 to 0 for each B row.
                                                    Dim vIs1 As Integer = 0
                                                    If vIs1 = 0 Then
                                                        ' A B row keyed vA11 gives vBoo1 = vA12. For
                                                        ' example, vA11 = 12 and vA12 = 8 give vBoo1 = 8.
                                                        If vKey = vA11 Then
                                                            vBoo1 = vA12
                                                            vIs1 = 1
                                                        End If
                                                    End If
                                                    If vIs1 = 0 Then
                                                        ' A B row keyed vA12 gives vBoo1 = vA11.
                                                        If vKey = vA12 Then
                                                            vBoo1 = vA11
                                                            vIs1 = 1
                                                        End If
                                                    End If

                                                    ' Every B row that gets here has vIs1 = 1, so the
                                                    ' opponent 27 table is scanned once for each such
                                                    ' row.
                                                    If vIs1 = 1 Then
                                                        '19
                                                        If True Then
                                                            ' If vNumPozicProtivnik27 is 0, this loop does
                                                            ' nothing and the opponent branch cannot store a
                                                            ' target.
                                                            For i = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                'оторвать 8,4
                                                                vKey = myGlobalData.vPozicProtivnik27(i, 0)
                                                                Select Case vKey
                                                                    ' Opponent V rows are chosen by B's key, vB10.
                                                                    Case vB10
                                                                        Dim vV10 As Integer = myGlobalData.vPozicProtivnik27(i, 0)
                                                                        ' vV11 and vV12 are the keys for the C search.
                                                                        ' Whichever side C does not match becomes vBoo2.
                                                                        Dim vV11 As Integer = myGlobalData.vPozicProtivnik27(i, 1)
                                                                        Dim vV12 As Integer = myGlobalData.vPozicProtivnik27(i, 2)
                                                                        ' vV13 and vV14 must not equal the D pair in either
                                                                        ' order, and each must differ from vA2 and vB2. Both
                                                                        ' then join the list that C and E must avoid.
                                                                        Dim vV13 As Integer = myGlobalData.vPozicProtivnik27(i, 3)
                                                                        Dim vV14 As Integer = myGlobalData.vPozicProtivnik27(i, 4)

                                                                        ' A V pair equal to the D pair in either order is
                                                                        ' passed over.
                                                                        If (vV13 = vD10 And vV14 = vD11) Or (vV13 = vD11 And vV14 = vD10) Then
                                                                            'нельзя трогать 4,7 - 8
                                                                        ElseIf (vV13 <> vA2 And vV14 <> vA2 And vV13 <> vB2 And vV14 <> vB2) Then
                                                                            'проверить 12 - тройка

                                                                            For iiw = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                'оторвать 11
                                                                                vKey = myGlobalData.vPozicProtivnik15(iiw, 0)
                                                                                Select Case vKey
                                                                                    ' C rows are chosen when keyed by vV11 or vV12, and
                                                                                    ' are tried in table order.
                                                                                    Case vV11, vV12
                                                                                        ' vC10 equals the V key that was just matched.
                                                                                        Dim vC10 As Integer = myGlobalData.vPozicProtivnik15(iiw, 0)
                                                                                        ' vC11 and vC12 are the keys for the E search and
                                                                                        ' the source of vBoo3.
                                                                                        Dim vC11 As Integer = myGlobalData.vPozicProtivnik15(iiw, 1)
                                                                                        Dim vC12 As Integer = myGlobalData.vPozicProtivnik15(iiw, 2)
                                                                                        ' A C row carrying A's pair in either order is
                                                                                        ' passed over before fAdvantage_prize_4Z is called
                                                                                        ' on vC13 or vC14.
                                                                                        Dim vC13 As Integer = myGlobalData.vPozicProtivnik15(iiw, 6) '7
                                                                                        Dim vC14 As Integer = myGlobalData.vPozicProtivnik15(iiw, 7) '8
                                                                                        ' vC2 must differ from vA2, the two D pair values,
                                                                                        ' vB2 and the two V pair values.
                                                                                        Dim vC2 As Integer = myGlobalData.vPozicProtivnik15(iiw, 3)

                                                                                        ' A C pair equal to A's pair in either order is
                                                                                        ' passed over.
                                                                                        If (vC13 = vA13 And vC14 = vA14) Or (vC13 = vA14 And vC14 = vA13) Then
                                                                                            'нельзя трогать 4,7 - 8
                                                                                        ElseIf vC2 <> vA2 And vC2 <> vD10 And vC2 <> vD11 And vC2 <> vB2 And vC2 <> vV13 And vC2 <> vV14 And myGlobalData.f2.fAdvantage_prize_4Z(vC13) = False And myGlobalData.f2.fAdvantage_prize_4Z(vC14) = False Then
                                                                                            'проверить 17 силу со спины - 22 - пятерка

                                                                                            '7,8
                                                                                            '6,10
                                                                                            '6,7 - использование пятерок вместе

                                                                                            Dim vIs2 As Integer = 0
                                                                                            ' The initializer resets vIs2 to 0 for each C row.
                                                                                            If vIs2 = 0 Then
                                                                                                ' Example: vV11 = 8, vV12 = 4 and a C row keyed 8
                                                                                                ' give vBoo2 = 4.
                                                                                                If vKey = vV11 Then
                                                                                                    vBoo2 = vV12
                                                                                                    vIs2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vIs2 = 0 Then
                                                                                                ' A C row keyed vV12 gives vBoo2 = vV11.
                                                                                                If vKey = vV12 Then
                                                                                                    vBoo2 = vV11
                                                                                                    vIs2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If vIs2 = 1 Then
                                                                                                ' vBoo2 must give False from fAdvantage_prize_4Z.
                                                                                                ' Otherwise this C row is dropped before the E scan.
                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vBoo2) = False Then

                                                                                                    ' For every surviving C row, the E scan reads the
                                                                                                    ' opponent 15 table again from row 0.
                                                                                                    For iiu = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                        vKey = myGlobalData.vPozicProtivnik15(iiu, 0)
                                                                                                        Select Case vKey
                                                                                                            ' E rows are chosen when keyed by vC11 or vC12.
                                                                                                            Case vC11, vC12
                                                                                                                ' vE10 equals the C key that was just matched.
                                                                                                                Dim vE10 As Integer = myGlobalData.vPozicProtivnik15(iiu, 0) '8
                                                                                                                ' Below, vE11 and vE12 are compared with vB11 and
                                                                                                                ' vB12 to find a shared key.
                                                                                                                Dim vE11 As Integer = myGlobalData.vPozicProtivnik15(iiu, 1) '12
                                                                                                                Dim vE12 As Integer = myGlobalData.vPozicProtivnik15(iiu, 2) '4
                                                                                                                ' vE13 and vE14 are only screened. E has no pair
                                                                                                                ' test.
                                                                                                                Dim vE13 As Integer = myGlobalData.vPozicProtivnik15(iiu, 6) '7
                                                                                                                Dim vE14 As Integer = myGlobalData.vPozicProtivnik15(iiu, 7) '8
                                                                                                                ' vE2 is the last column-3 value checked against the
                                                                                                                ' exclusion list.
                                                                                                                Dim vE2 As Integer = myGlobalData.vPozicProtivnik15(iiu, 3) '11

                                                                                                                ' vE2 must avoid all seven values gathered so far.
                                                                                                                If vE2 <> vD10 And vE2 <> vD11 And vE2 <> vA2 And vE2 <> vB2 And vE2 <> vV13 And vE2 <> vV14 And vE2 <> vC2 And myGlobalData.f2.fAdvantage_prize_4Z(vE13) = False And myGlobalData.f2.fAdvantage_prize_4Z(vE14) = False Then

                                                                                                                    ' The initializer resets vIs3 to 0 for each E row.
                                                                                                                    Dim vIs3 As Integer = 0
                                                                                                                    If vIs3 = 0 Then
                                                                                                                        ' Example: vC11 = 12, vC12 = 4 and an E row keyed 12
                                                                                                                        ' give vBoo3 = 4.
                                                                                                                        If vKey = vC11 Then
                                                                                                                            vBoo3 = vC12
                                                                                                                            vIs3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vIs3 = 0 Then
                                                                                                                        ' An E row keyed vC12 gives vBoo3 = vC11.
                                                                                                                        If vKey = vC12 Then
                                                                                                                            vBoo3 = vC11
                                                                                                                            vIs3 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    If vIs3 = 1 Then
                                                                                                                        ' vBoo3 must give False from fAdvantage_prize_4Z
                                                                                                                        ' before the shared-key step is reached.
                                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(vBoo3) = False Then

                                                                                                                            ' This finds the linked key shared by E and B, using
                                                                                                                            ' the same order as the player branch, and keeps the
                                                                                                                            ' two leftover keys.
                                                                                                                            Dim vIs4 As Integer = 0
                                                                                                                            ' vIs4 is reset to 0 for each E row, and the four
                                                                                                                            ' tests then run in the same order as in the player
                                                                                                                            ' branch.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE11 = vB11 Then
                                                                                                                                    vBoo4 = vB12
                                                                                                                                    vBoo44 = vE12
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Example: with B keys 12,8 and E keys 8,5, the
                                                                                                                            ' first test misses and this one hits, giving vBoo4
                                                                                                                            ' = 12 and vBoo44 = 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE11 = vB12 Then
                                                                                                                                    vBoo4 = vB11
                                                                                                                                    vBoo44 = vE12
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Example: with B keys 12,8 and E keys 5,12, the
                                                                                                                            ' third test is the first to hit, giving vBoo4 = 8
                                                                                                                            ' and vBoo44 = 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE12 = vB11 Then
                                                                                                                                    vBoo4 = vB12
                                                                                                                                    vBoo44 = vE11
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Example: with B keys 12,8 and E keys 5,8, only the
                                                                                                                            ' fourth test hits, giving vBoo4 = 12 and vBoo44 =
                                                                                                                            ' 5.
                                                                                                                            If vIs4 = 0 Then
                                                                                                                                If vE12 = vB12 Then
                                                                                                                                    vBoo4 = vB11
                                                                                                                                    vBoo44 = vE11
                                                                                                                                    vIs4 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' If there is no shared key, vIs4 stays 0 and this E
                                                                                                                            ' row is dropped. The scan goes on with the next E
                                                                                                                            ' row.
                                                                                                                            If vIs4 = 1 Then
                                                                                                                                ' Both leftover keys are screened with
                                                                                                                                ' fAdvantage_prize_4Z. And does not short-circuit,
                                                                                                                                ' so both calls run even when the first returns
                                                                                                                                ' True.
                                                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vBoo4) = False And myGlobalData.f2.fAdvantage_prize_4Z(vBoo44) = False Then
                                                                                                                                    ' Same grouping as the player branch, with one more
                                                                                                                                    ' requirement: vDOst must pass fCourseIsResolved_2
                                                                                                                                    ' with 2 as well as with n (1). Both calls always
                                                                                                                                    ' run because And does not short-circuit.
                                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vDOst, n) And myGlobalData.f2.fCourseIsResolved_2(vDOst, 2) And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vDOst) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                                        ' The opponent branch writes its target to the same
                                                                                                                                        ' field, myGlobalData.vPozicIgrok, as the player
                                                                                                                                        ' branch.
                                                                                                                                        myGlobalData.vPozicIgrok = vDOst
                                                                                                                                        ' As in the player branch, this method only ever
                                                                                                                                        ' sets vFlag3 to 1.
                                                                                                                                        vFlag3 = 1
                                                                                                                                        ' The first opponent combination that passes ends
                                                                                                                                        ' the call. The order of rows in the opponent 24, 15
                                                                                                                                        ' and 27 tables decides which target is stored.
                                                                                                                                        Exit Sub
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
                                                                            Next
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
                    Next
                End If
            Next
        End If
    End Sub

End Class

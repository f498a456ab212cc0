Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a target point whose whole chain of linked rows passes the point check. If it
    ''' finds one, it writes that point to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at
    ''' once. n = 2 searches the player's tables and treats a point as passing when fAdvantage_loss
    ''' returns False for it. n = 1 searches the opponent's tables and uses fAdvantage_prize_4Z the
    ''' same way. Any other n returns with nothing changed.
    ''' </summary>
    Private Sub fCombo103(ByVal n As Integer)
        'ByVal n As Integer  n = 2 - ATAKUVAM; n = 1 - OTBRANQVAM
        '*** Version: 1.0.001
        '*** BEGIN DEFINE VARIABLES
        Dim i1 As Integer
        ' All locals are declared once for the whole Sub, so they keep their values from one loop
        ' pass to the next and from one 27 row to the next. A read guarded by a flag happens only
        ' after that flag's block has set the value on the current pass. i2 holds column 3 of the
        ' partner 12 row and is one of the three keys, with k7 and l7, that admit rows in the last
        ' 24 scan.
        Dim i2 As Integer
        ' k1 holds column 1 of the 24 row taken in the n3 scan, one of the three points checked at
        ' that last step.
        Dim k1 As Integer
        ' k2 is loaded twice in each chain. First it is column 1 of the first 24 row, for the
        ' three-point check. Then it is column 1 of the 15 row, where it becomes one of the two
        ' keys for the 12 rows.
        Dim k2 As Integer
        ' m1 holds column 2 of the n3 24 row and is read only in the unordered pair test against
        ' l2 and l4.
        Dim m1 As Integer
        ' m2 holds column 7 of the 15 row and is checked with kl before any 12 row is searched for
        ' that 15 row.
        Dim m2 As Integer

        '------------------------------------------
        Dim i3 As Integer
        ' i4 holds column 4 of the partner 12 row and must pass the point check with kl before the
        ' last 24 scan starts.
        Dim i4 As Integer
        ' k3 holds column 1 of the first 12 row. It is one of the three values that i1 is matched
        ' against when u and s are chosen.
        Dim k3 As Integer
        ' k4 follows the same pattern as k2: column 4 of the first 24 row at the n1 step, then
        ' column 2 of the 15 row from the n2 step on.
        Dim k4 As Integer
        ' m3 has two roles. At the n2 step it is the other of i3 and i5 and gets its own point
        ' check. Inside the n3 loop it is column 3 of the current 24 row for the pair test.
        Dim m3 As Integer
        ' m4 holds column 3 of the first 12 row, the third candidate for matching i1.
        Dim m4 As Integer
        '------------------------------------------
        Dim i5 As Integer
        ' i6 holds column 4 of the n3 24 row and is checked together with k1 and i8.
        Dim i6 As Integer
        ' k5 holds column 2 of the first 12 row, the second candidate for matching i1.
        Dim k5 As Integer
        ' k6 holds column 5 of the first 24 row and is read only in the three-point check at that
        ' step.
        Dim k6 As Integer
        ' m5 holds the key, column 0, of the n3 24 row. The filter limits it to k7, l7 or i2, and
        ' it decides which two of them become x and w.
        Dim m5 As Integer
        ' m6 holds column 5 of the first 12 row and is checked with l5 as soon as that row is
        ' accepted.
        Dim m6 As Integer
        '------------------------------------------
        Dim i8 As Integer
        ' l7 holds column 2 of the partner 12 row, one of the three keys for the last 24 scan.
        Dim l7 As Integer
        ' k7 holds column 1 of the partner 12 row, one of the three keys for the last 24 scan.
        Dim k7 As Integer

        ' l1 holds column 3 of the 27 row and is read only in the pair test at the first 24 step.
        Dim l1 As Integer
        ' l2 holds column 2 of the first 24 row. It is read at the first pair test and again at
        ' the n3 pair test, so the n2, n4 and n5 loops must leave it untouched.
        Dim l2 As Integer
        ' l3 holds column 4 of the 27 row, the partner of l1 in the first pair test.
        Dim l3 As Integer
        ' l4 holds column 3 of the first 24 row and pairs with l2 in both pair tests, so the same
        ' rule about not reassigning it applies.
        Dim l4 As Integer
        ' l5 holds column 4 of the first 12 row and is checked with m6.
        Dim l5 As Integer
        ' l6 receives column 3 of the 15 row in each branch.
        Dim l6 As Integer

        ' g holds the key of the 15 row. The n2 filter restricts it to i3 or i5, and it decides
        ' which of the two becomes m3.
        Dim g As Integer
        ' h is the key that the partner 12 row must have. It is whichever of k2 and k4 the first
        ' 12 row's key j did not match.
        Dim h As Integer
        ' j first holds the key of the first 12 row, which is k2 or k4. The n5 step then
        ' overwrites it with the partner row's key, which equals h.
        Dim j As Integer 'ZA XARTIQ 6

        ' u is the earlier, in the order k3, k5, m4, of the two values left after i1 is removed
        ' from the first 12 row's columns 1 to 3.
        Dim u As Integer
        ' s is the later of those two leftovers. For example, i1 = k3 gives u = k5 and s = m4,
        ' while i1 = m4 gives u = k3 and s = k5.
        Dim s As Integer
        ' t is the found flag for the u and s choice. A 0 after the three blocks means i1 is not
        ' in the first 12 row, and no move can come from the current 24 row.
        Dim t As Integer
        ' x is the earlier, in the order k7, l7, i2, of the two partner 12 row keys left after m5
        ' is removed.
        Dim x As Integer
        ' w is the later of those two leftovers. For example, m5 = l7 gives x = k7 and w = i2.
        Dim w As Integer
        ' z is the found flag for the join of (x, w) with (u, s). It stays 0 when the two pairs
        ' share no value.
        Dim z As Integer
        ' y is whichever of x and w was not the shared point of the join.
        Dim y As Integer
        ' u3 is whichever of u and s was not the shared point. Together with y it is the last pair
        ' of points checked before a move is stored.
        Dim u3 As Integer 'ZA XARTIQ 24
        '--------------------------------

        Dim values_check As Boolean
        ' values_check_12 is reused for several results: the 12-row checks, a plain guard, and
        ' finally the check on y and u3.
        Dim values_check_12 As Boolean
        ' values_check_15 holds only the check on columns 6 and 7 of the current 15 row.
        Dim values_check_15 As Boolean
        ' values_check_24 holds the three-point check at the first 24 step and again at the n3
        ' step, and is otherwise set True as a guard.
        Dim values_check_24 As Boolean

        ' k is first read as a row key from column 0 and then, within the same pass, used as a 0
        ' or 1 match flag. Each flag test on k follows its own k = 0, so a key value never reaches
        ' a flag test.
        Dim k As Integer
        ' kl holds column 0 of a 24 row, column 6 of a 15 row or column 5 of a 12 row, depending
        ' on the step. Each step reloads it before reading it.
        Dim kl As Integer

        '*** END DEFINE VARIABLES

        '--------------------------------------------------------------------------------------------
        If n = 2 Then ' Силна игра. ***** Играя да спечеля

            ' Each 27 row starts a chain with six steps. The chain takes a 24 row keyed by i1. It
            ' then takes a 15 row keyed by i3 or i5, and a 12 row keyed by one of that 15 row's
            ' points. Next comes a second 12 row keyed by the other of those points, and finally a
            ' 24 row keyed by a point of the second 12 row. Rows are tried in stored order.
            For m As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1 'вадя си точката-цел

                ' Column 0 is the target point that may be returned. Columns 1 and 2 key the 15
                ' rows, and columns 3 and 4 form the pair compared at the first 24 step.
                i1 = myGlobalData.vPozicIgrok27(m, 0)
                i3 = myGlobalData.vPozicIgrok27(m, 1)
                i5 = myGlobalData.vPozicIgrok27(m, 2)
                ' l1 and l3, columns 3 and 4, are read only by the pair test at the first 24 step
                ' and play no part deeper in the chain.
                l1 = myGlobalData.vPozicIgrok27(m, 3)
                l3 = myGlobalData.vPozicIgrok27(m, 4)

                'low 24
                values_check = True
                If values_check Then
                    ' When a count is 0 its loop runs no times and no move is found. A count
                    ' larger than the array's first dimension throws IndexOutOfRangeException.
                    For n1 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        'non exit
                        k = myGlobalData.vPozicIgrok24(n1, 0)
                        ' Rows keyed by anything other than i1 drop to Case Else and are skipped.
                        Select Case k
                            ' The whole rest of the search for this 27 row sits inside this Case,
                            ' so only 24 rows with column 0 equal to i1 ever reach the 15, 12 and
                            ' last 24 steps.
                            Case i1 '12
                                k2 = myGlobalData.vPozicIgrok24(n1, 1)
                                ' k2, k4 and k6 are columns 1, 4 and 5 of this row, the three
                                ' points that the check below must pass.
                                k4 = myGlobalData.vPozicIgrok24(n1, 4)
                                k6 = myGlobalData.vPozicIgrok24(n1, 5)
                                ' l2 and l4 must come from this row because the pair test in the
                                ' n3 loop, several loops deeper, compares against them.
                                l2 = myGlobalData.vPozicIgrok24(n1, 2)
                                l4 = myGlobalData.vPozicIgrok24(n1, 3)
                                kl = myGlobalData.vPozicIgrok24(n1, 0)

                                'non exit - works OK
                                If (l2 = l1 And l4 = l3) Or (l2 = l3 And l4 = l1) Then
                                    ' Skip a 24 row whose columns 2 and 3 match the 27 row's
                                    ' columns 3 and 4 as an unordered pair. With l1 = 4 and l3 =
                                    ' 9, a row with l2 = 9, l4 = 4 is skipped, while l2 = 4, l4 =
                                    ' 6 is kept.
                                    Continue For
                                End If

                                ' And evaluates all three calls even after one returns True, so
                                ' fAdvantage_loss runs for every point listed. Switching to
                                ' AndAlso would stop at the first True and skip the later calls.
                                values_check_24 = (Not myGlobalData.f2.fAdvantage_loss(k2)) And (Not myGlobalData.f2.fAdvantage_loss(k4)) And (Not myGlobalData.f2.fAdvantage_loss(k6))
                                ' When any of the three points fails, the Else below continues the
                                ' n1 loop, so no 15 row is scanned for this 24 row.
                                If values_check_24 Then

                                    values_check_12 = True
                                    '12 low
                                    If values_check_12 Then
                                        ' Apart from l2 and l4, nothing loaded from the current 24
                                        ' row is read inside this loop. Each accepted 24 row
                                        ' therefore reruns the same 15 scan from row 0, and only
                                        ' the pair excluded at the n3 step differs.
                                        For n2 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            k = myGlobalData.vPozicIgrok15(n2, 0)
                                            ' A matching Case with an empty body just leaves the
                                            ' Select, so rows keyed i3 or i5 go on and all others
                                            ' reach Case Else. Example: i3 = 12 and i5 = 20 admit
                                            ' only 15 rows keyed 12 or 20.
                                            Select Case k
                                                Case i3
                                                Case i5
                                                Case Else
                                                    Continue For
                                            End Select

                                            ' From here k2 and k4 hold columns 1 and 2 of the 15
                                            ' row. Their 24-row values were only needed for the
                                            ' check above, and the next n1 row reloads them. l2
                                            ' and l4 must not be reused the same way.
                                            g = myGlobalData.vPozicIgrok15(n2, 0)
                                            k2 = myGlobalData.vPozicIgrok15(n2, 1)
                                            k4 = myGlobalData.vPozicIgrok15(n2, 2)
                                            ' kl is scratch that each table overwrites. Here it is
                                            ' column 6 of the 15 row, and later column 5 of a 12
                                            ' row.
                                            kl = myGlobalData.vPozicIgrok15(n2, 6)
                                            m2 = myGlobalData.vPozicIgrok15(n2, 7)
                                            l6 = myGlobalData.vPozicIgrok15(n2, 3)

                                            ' Columns 6 and 7 of the 15 row must both pass.
                                            ' Otherwise the next 15 row is tried.
                                            values_check_15 = (Not myGlobalData.f2.fAdvantage_loss(kl)) And (Not myGlobalData.f2.fAdvantage_loss(m2))

                                            If values_check_15 Then
                                                values_check_12 = True
                                            Else
                                                ' In Visual Basic, Continue For resumes the
                                                ' innermost enclosing For loop, so here it moves to
                                                ' the next 15 row, not the next 24 row.
                                                Continue For
                                            End If
                                            'xartiq 15 prav vform 12

                                            If values_check_12 Then

                                                ' m3 becomes the other of i3 and i5. Example: i3 =
                                                ' 12, i5 = 20, g = 20 gives m3 = 12. The filter
                                                ' above guarantees g is one of them, so k always
                                                ' reaches 1. If i3 = i5, the first case wins and m3
                                                ' equals g. Here k works as a match flag after
                                                ' serving as the row key.
                                                k = 0
                                                ' The k = 0 guards make the two Select blocks
                                                ' exclusive. The second block is tried only when g
                                                ' did not equal i3.
                                                If k = 0 Then
                                                    Select Case g
                                                        Case i3
                                                            m3 = i5
                                                            k = 1
                                                    End Select
                                                End If

                                                ' This block is reached with k = 0 only when g
                                                ' differs from i3, so g equals i5 here and m3 takes
                                                ' i3.
                                                If k = 0 Then
                                                    Select Case g
                                                        Case i5
                                                            m3 = i3
                                                            k = 1
                                                    End Select
                                                End If

                                                If k = 1 Then

                                                    ' m3 depends only on g. When it fails, every 12 row
                                                    ' for this 15 row would fail too, so the whole 15
                                                    ' row is passed over.
                                                    If Not myGlobalData.f2.fAdvantage_loss(m3) Then
                                                        ' Only 12 rows keyed by k2 or k4 of the current 15
                                                        ' row are used.
                                                        For n4 As Integer = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                            k = myGlobalData.vPozicIgrok12(n4, 0)
                                                            ' The filter works like the 15-row filter, with
                                                            ' empty Case bodies meaning accept. Example: a 15
                                                            ' row with k2 = 3 and k4 = 8 admits first 12 rows
                                                            ' keyed 3 or 8, and the other key then selects the
                                                            ' partner row.
                                                            Select Case k
                                                                Case k2 'j1
                                                                Case k4 'j2
                                                                Case Else
                                                                    Continue For
                                                            End Select


                                                            ' j equals k2 or k4 here, because only such rows
                                                            ' pass the filter above. The h step depends on that.
                                                            j = myGlobalData.vPozicIgrok12(n4, 0)
                                                            ' k3, k5 and m4 are kept for the match against i1 in
                                                            ' the t block. That match runs only inside the n3
                                                            ' loop, after the n5 and n3 point checks have
                                                            ' already run for this row.
                                                            k3 = myGlobalData.vPozicIgrok12(n4, 1)
                                                            k5 = myGlobalData.vPozicIgrok12(n4, 2)
                                                            m4 = myGlobalData.vPozicIgrok12(n4, 3)
                                                            ' l5 and m6, columns 4 and 5, are checked together
                                                            ' right below.
                                                            l5 = myGlobalData.vPozicIgrok12(n4, 4)
                                                            m6 = myGlobalData.vPozicIgrok12(n4, 5)

                                                            ' Columns 4 and 5 of this 12 row must both pass
                                                            ' before its partner row is searched.
                                                            values_check_12 = (Not myGlobalData.f2.fAdvantage_loss(l5)) And (Not myGlobalData.f2.fAdvantage_loss(m6))
                                                            ' If either point fails, the Else continues the n4
                                                            ' loop with the next 12 row.
                                                            If values_check_12 Then
                                                                values_check = True
                                                            Else
                                                                Continue For
                                                            End If

                                                            'xartiq 2 prav vform 12

                                                            If values_check Then

                                                                ' h becomes the other key of the 15 row. Example: k2
                                                                ' = 3, k4 = 8, j = 8 gives h = 3, and the n5 scan
                                                                ' then takes only 12 rows keyed 3. If k2 = k4, h
                                                                ' equals j.
                                                                k = 0
                                                                ' The guards work as in the m3 step: the second
                                                                ' Select runs only when j did not equal k2.
                                                                If k = 0 Then
                                                                    Select Case j
                                                                        Case k2 'j1
                                                                            h = k4 'j2
                                                                            k = 1
                                                                    End Select
                                                                End If

                                                                If k = 0 Then
                                                                    Select Case j
                                                                        Case k4 'j2
                                                                            h = k2 'j1
                                                                            k = 1
                                                                    End Select
                                                                End If

                                                                If k = 1 Then

                                                                    values_check = True
                                                                    If values_check Then

                                                                        ' This is a second full pass over the 12 table
                                                                        ' inside the n4 pass. Per 15 row, the work grows
                                                                        ' with the square of the 12 table's row count.
                                                                        For n5 As Integer = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                                            k = myGlobalData.vPozicIgrok12(n5, 0)
                                                                            ' Only rows keyed h can be the partner. When k2 =
                                                                            ' k4, h equals j, and the n4 row itself is among the
                                                                            ' rows that can pass.
                                                                            If k = h Then
                                                                                ' j is overwritten with h here. The n4 value of j is
                                                                                ' not read again, and the next n4 row reloads it.
                                                                                j = myGlobalData.vPozicIgrok12(n5, 0)
                                                                                ' k7, l7 and i2, columns 1 to 3, become the keys for
                                                                                ' the last 24 scan. i4 and kl, columns 4 and 5, are
                                                                                ' checked first.
                                                                                k7 = myGlobalData.vPozicIgrok12(n5, 1)
                                                                                l7 = myGlobalData.vPozicIgrok12(n5, 2)
                                                                                i2 = myGlobalData.vPozicIgrok12(n5, 3)
                                                                                i4 = myGlobalData.vPozicIgrok12(n5, 4)
                                                                                kl = myGlobalData.vPozicIgrok12(n5, 5)

                                                                                ' Columns 4 and 5 of the partner 12 row must both
                                                                                ' pass.
                                                                                values_check_12 = (Not myGlobalData.f2.fAdvantage_loss(i4)) And (Not myGlobalData.f2.fAdvantage_loss(kl))

                                                                                ' A failing pair continues the n5 loop with the next
                                                                                ' 12 row.
                                                                                If values_check_12 Then
                                                                                    values_check = True
                                                                                Else
                                                                                    Continue For
                                                                                End If

                                                                                If values_check Then
                                                                                    '*********************************************************************************
                                                                                    'THIS IS EXSPERIMENT PLACE
                                                                                    values_check_12 = True
                                                                                    If values_check_12 Then
                                                                                        values_check_24 = True
                                                                                        If values_check_24 Then
                                                                                            ' Only 24 rows keyed by k7, l7 or i2 of the partner
                                                                                            ' 12 row are used.
                                                                                            For n3 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                k = myGlobalData.vPozicIgrok24(n3, 0)
                                                                                                ' Example: k7 = 5, l7 = 14 and i2 = 22 admit only 24
                                                                                                ' rows keyed 5, 14 or 22. m5 below receives the
                                                                                                ' matching key.
                                                                                                Select Case k
                                                                                                    Case k7
                                                                                                    Case l7
                                                                                                    Case i2
                                                                                                    Case Else
                                                                                                        Continue For
                                                                                                End Select

                                                                                                ' m3 is reused for column 3 of this 24 row. Its
                                                                                                ' earlier value was already checked at the n4 step
                                                                                                ' and is recomputed for each 15 row.
                                                                                                k1 = myGlobalData.vPozicIgrok24(n3, 1)
                                                                                                ' k1, i6 and i8 (columns 1, 4 and 5) are the three
                                                                                                ' points checked below. m1 and m3 (columns 2 and 3)
                                                                                                ' are used only by the pair test.
                                                                                                i6 = myGlobalData.vPozicIgrok24(n3, 4)
                                                                                                i8 = myGlobalData.vPozicIgrok24(n3, 5)
                                                                                                m1 = myGlobalData.vPozicIgrok24(n3, 2)
                                                                                                m3 = myGlobalData.vPozicIgrok24(n3, 3)
                                                                                                m5 = myGlobalData.vPozicIgrok24(n3, 0)

                                                                                                ' Skip a 24 row whose columns 2 and 3 hold the same
                                                                                                ' unordered pair as l2 and l4 from the first 24 row,
                                                                                                ' e.g. (6,9) against (9,6). l2 and l4 are loaded at
                                                                                                ' the n1 step and never reassigned before this test.
                                                                                                ' Reusing them anywhere in between would change
                                                                                                ' which rows are excluded here.
                                                                                                If (m1 = l2 And m3 = l4) Or (m3 = l2 And m1 = l4) Then
                                                                                                    ' The excluded pair continues the n3 loop with the
                                                                                                    ' next 24 row.
                                                                                                    Continue For
                                                                                                End If

                                                                                                ' Columns 1, 4 and 5 of this 24 row must all pass,
                                                                                                ' and And again calls the check for each of them.
                                                                                                values_check_24 = (Not myGlobalData.f2.fAdvantage_loss(k1)) And (Not myGlobalData.f2.fAdvantage_loss(i6)) And (Not myGlobalData.f2.fAdvantage_loss(i8))

                                                                                                ' If any of k1, i6 and i8 fails, the Else continues
                                                                                                ' the n3 loop.
                                                                                                If values_check_24 Then
                                                                                                    values_check_12 = True
                                                                                                Else
                                                                                                    Continue For
                                                                                                End If

                                                                                                If values_check_12 Then
                                                                                                    values_check_12 = True
                                                                                                Else
                                                                                                    Continue For
                                                                                                End If
                                                                                                'xartiq 12 prav vform 24

                                                                                                If values_check_12 Then

                                                                                                    ' x and w become the two of k7, l7, i2 that are not
                                                                                                    ' m5. Example: k7 = 5, l7 = 14, i2 = 22, m5 = 14
                                                                                                    ' gives x = 5, w = 22. m5 already passed the filter
                                                                                                    ' on k7, l7, i2, so one case always matches and k
                                                                                                    ' ends at 1. If two of the three are equal, the
                                                                                                    ' first matching case decides.
                                                                                                    k = 0

                                                                                                    ' Each of the three blocks is guarded by k = 0, so
                                                                                                    ' only the first one whose Case matches m5 assigns x
                                                                                                    ' and w.
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case k7
                                                                                                                x = l7
                                                                                                                w = i2
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case l7
                                                                                                                x = k7
                                                                                                                w = i2
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case i2
                                                                                                                x = k7
                                                                                                                w = l7
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' u and s become the two of k3, k5, m4 (from the
                                                                                                    ' first 12 row) that are not i1. Example: k3 = 6, k5
                                                                                                    ' = 11, m4 = 2, i1 = 2 gives u = 6, s = 11. If i1 is
                                                                                                    ' none of the three, t stays 0 and this 24 row gives
                                                                                                    ' no move. If i1 appears twice, the first matching
                                                                                                    ' case decides.
                                                                                                    t = 0
                                                                                                    ' i1, the target from the 27 row, is matched here
                                                                                                    ' against the first 12 row's columns 1 to 3. A move
                                                                                                    ' is possible only if the target appears in that
                                                                                                    ' row.
                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case k3
                                                                                                                u = k5
                                                                                                                s = m4
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case k5
                                                                                                                u = k3
                                                                                                                s = m4
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case m4
                                                                                                                u = k3
                                                                                                                s = k5
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' A move is possible only when both the 24 row's
                                                                                                    ' leftover pair and the first 12 row's leftover pair
                                                                                                    ' were found.
                                                                                                    If k = 1 And t = 1 Then

                                                                                                        ' Look for a point shared by the pairs (x, w) and
                                                                                                        ' (u, s). y is the leftover of the first pair and u3
                                                                                                        ' the leftover of the second. The tests run in the
                                                                                                        ' order x=u, x=s, w=u, w=s, and the first hit wins.
                                                                                                        ' Example: x = 5, w = 22, u = 22, s = 11. x matches
                                                                                                        ' neither, w = u, so y = 5 and u3 = 11. If the pairs
                                                                                                        ' share no point, z stays 0 and this 24 row gives no
                                                                                                        ' move.
                                                                                                        z = 0
                                                                                                        ' Example for this first test: x = 5, u = 5, w = 22
                                                                                                        ' and s = 11 give y = 22 and u3 = 11.
                                                                                                        If z = 0 Then
                                                                                                            Select Case x
                                                                                                                Case u
                                                                                                                    y = w
                                                                                                                    u3 = s
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        ' Example: x = 11, s = 11, w = 7 and u = 3. x does
                                                                                                        ' not equal u, but it equals s, so y = 7 and u3 = 3.
                                                                                                        If z = 0 Then
                                                                                                            Select Case x
                                                                                                                Case s
                                                                                                                    y = w
                                                                                                                    u3 = u
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        If z = 0 Then
                                                                                                            Select Case w
                                                                                                                Case u
                                                                                                                    y = x
                                                                                                                    u3 = s
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        ' Example: x = 4, w = 9, u = 2 and s = 9. Only the
                                                                                                        ' last test matches, giving y = 4 and u3 = 2.
                                                                                                        If z = 0 Then
                                                                                                            Select Case w
                                                                                                                Case s
                                                                                                                    y = x
                                                                                                                    u3 = u
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If

                                                                                                        ' With no shared point, nothing else runs for this
                                                                                                        ' 24 row and the n3 loop moves on.
                                                                                                        If z = 1 Then

                                                                                                            ' The two leftover points from the join above are
                                                                                                            ' the last to be checked. Exit Sub then leaves every
                                                                                                            ' loop, so the first passing chain in table order is
                                                                                                            ' the move chosen.
                                                                                                            values_check_12 = (Not myGlobalData.f2.fAdvantage_loss(y)) And (Not myGlobalData.f2.fAdvantage_loss(u3))
                                                                                                            ' If y or u3 fails, the n3 loop goes on to its next
                                                                                                            ' row, and no earlier step is redone.
                                                                                                            If values_check_12 Then
                                                                                                                ' Only i1, column 0 of the current 27 row, is
                                                                                                                ' stored. None of the other chain points are kept
                                                                                                                ' after Exit Sub.
                                                                                                                myGlobalData.vPozicIgrok = i1
                                                                                                                ' These two writes happen only on this path and at
                                                                                                                ' the matching point of the n = 1 branch. The Sub
                                                                                                                ' never resets vPozicIgrok or vFlag3, so when no
                                                                                                                ' chain passes, both keep whatever values they had
                                                                                                                ' before the call.
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If

                                                                                                Else
                                                                                                    Continue For
                                                                                                End If
                                                                                            Next n3
                                                                                        End If
                                                                                    End If
                                                                                    '*********************************************************************************
                                                                                Else
                                                                                    Continue For
                                                                                End If
                                                                            Else
                                                                                ' Rows whose key is not h are passed over, and this
                                                                                ' Else continues the n5 loop.
                                                                                Continue For
                                                                            End If
                                                                        Next n5
                                                                    End If
                                                                    'xartiq 2 prav vform 12 end
                                                                    '*************************
                                                                Else
                                                                    Continue For

                                                                End If
                                                                'xartiq 15,1 prav vform 12 end

                                                            Else
                                                                Continue For
                                                            End If
                                                        Next n4
                                                    Else
                                                        ' This Else lies outside the n4 loop, so a failing
                                                        ' m3 continues the n2 loop with the next 15 row.
                                                        Continue For
                                                    End If
                                                Else
                                                    Continue For
                                                End If
                                            Else
                                                Continue For
                                            End If
                                            '*********************************************************************************
                                        Next n2
                                    Else
                                        Continue For
                                    End If
                                Else
                                    ' This continues n1, so the next 24 row is tried for the same
                                    ' 27 row.
                                    Continue For
                                End If
                            Case Else
                                Continue For
                        End Select
                    Next n1
                Else
                    Continue For
                End If
            Next m
        End If
        'Играя да спечеля.

        '--------------------------------------------------------------------------------------------
        If n = 1 Then ' Силна игра.  ***** Играя да НЕПЕЧЕЛЯ ЧРЕЗ ПРЕДИМСТВО ПОЛУЧАВАНЕ
            ' This runs the same chain as the attack branch on the opponent's tables, with
            ' fAdvantage_prize_4Z as the point check. The two branches differ only in these, so a
            ' change to one needs the same change in the other.
            For m As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1 'вадя си точката-цел

                ' i1 is the rival's target point from the opponent's 27 table.
                i1 = myGlobalData.vPozicProtivnik27(m, 0)
                ' i3 and i5 key the opponent's 15 rows. l1 and l3 are read only by the first pair
                ' test below.
                i3 = myGlobalData.vPozicProtivnik27(m, 1)
                i5 = myGlobalData.vPozicProtivnik27(m, 2)
                l1 = myGlobalData.vPozicProtivnik27(m, 3)
                l3 = myGlobalData.vPozicProtivnik27(m, 4)

                'low 24
                values_check = True
                If values_check Then
                    ' A zero count for the opponent's 24 table means no chain for any 27 row, and
                    ' the Sub ends with nothing written.
                    For n1 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        'non exit
                        k = myGlobalData.vPozicProtivnik24(n1, 0)
                        Select Case k
                            ' Only opponent 24 rows keyed by i1 run the rest of the chain. All
                            ' others reach Case Else and continue n1.
                            Case i1 '12
                                ' k2, k4 and k6, columns 1, 4 and 5, feed the three-point check
                                ' below, and are overwritten once the 15 scan starts.
                                k2 = myGlobalData.vPozicProtivnik24(n1, 1)
                                k4 = myGlobalData.vPozicProtivnik24(n1, 4)
                                k6 = myGlobalData.vPozicProtivnik24(n1, 5)
                                ' l2 and l4 must keep these values until the pair test in the n3
                                ' loop.
                                l2 = myGlobalData.vPozicProtivnik24(n1, 2)
                                l4 = myGlobalData.vPozicProtivnik24(n1, 3)
                                kl = myGlobalData.vPozicProtivnik24(n1, 0)

                                'non exit - works OK
                                If (l2 = l1 And l4 = l3) Or (l2 = l3 And l4 = l1) Then
                                    ' Same unordered pair test as in attack mode: the opponent's
                                    ' 24 row is skipped when its columns 2 and 3 match l1 and l3
                                    ' in either order.
                                    Continue For
                                End If

                                ' And calls fAdvantage_prize_4Z for all three points even after
                                ' one returns True.
                                values_check_24 = (Not myGlobalData.f2.fAdvantage_prize_4Z(k2)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(k4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(k6))
                                ' A failing check continues n1 without scanning any opponent 15
                                ' row.
                                If values_check_24 Then

                                    values_check_12 = True
                                    '12 low
                                    If values_check_12 Then
                                        ' As in attack mode, this scan depends on the current 24
                                        ' row only through l2 and l4, so it repeats in full for
                                        ' each accepted 24 row.
                                        For n2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            k = myGlobalData.vPozicProtivnik15(n2, 0)
                                            ' Empty Case bodies accept rows keyed i3 or i5, and
                                            ' every other row continues n2.
                                            Select Case k
                                                Case i3
                                                Case i5
                                                Case Else
                                                    Continue For
                                            End Select

                                            ' As in attack mode, k2 and k4 now hold columns 1 and
                                            ' 2 of the 15 row. l2 and l4 must keep the 24-row
                                            ' values until the pair test in the n3 loop.
                                            g = myGlobalData.vPozicProtivnik15(n2, 0)
                                            k2 = myGlobalData.vPozicProtivnik15(n2, 1)
                                            k4 = myGlobalData.vPozicProtivnik15(n2, 2)
                                            ' kl and m2, columns 6 and 7 of the opponent's 15 row,
                                            ' are the pair checked next.
                                            kl = myGlobalData.vPozicProtivnik15(n2, 6)
                                            m2 = myGlobalData.vPozicProtivnik15(n2, 7)
                                            l6 = myGlobalData.vPozicProtivnik15(n2, 3)
                                            'xartiq 15 nodziv vform 24 prav
                                            values_check_15 = (Not myGlobalData.f2.fAdvantage_prize_4Z(kl)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(m2))

                                            ' On failure the Else continues n2 with the next 15
                                            ' row.
                                            If values_check_15 Then
                                                values_check_12 = True
                                            Else
                                                Continue For
                                            End If
                                            'xartiq 15 prav vform 12

                                            If values_check_12 Then

                                                ' m3 is the other of i3 and i5. The filter
                                                ' guarantees g is one of them, and if they are equal
                                                ' m3 equals g.
                                                k = 0
                                                ' Example: i3 = 7, i5 = 15 and g = 7 give m3 = 15.
                                                ' The second block is then skipped because k is
                                                ' already 1.
                                                If k = 0 Then
                                                    Select Case g
                                                        Case i3
                                                            m3 = i5
                                                            k = 1
                                                    End Select
                                                End If

                                                ' Reached with k = 0 only when g differs from i3, so
                                                ' g equals i5 and m3 takes i3.
                                                If k = 0 Then
                                                    Select Case g
                                                        Case i5
                                                            m3 = i3
                                                            k = 1
                                                    End Select
                                                End If

                                                If k = 1 Then

                                                    ' m3 depends only on g, so a failing m3 passes over
                                                    ' the whole 15 row.
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(m3) Then
                                                        ' The opponent's 12 table is scanned from row 0 for
                                                        ' each 15 row whose m3 passes.
                                                        For n4 As Integer = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                            k = myGlobalData.vPozicProtivnik12(n4, 0)
                                                            ' Only rows keyed k2 or k4 of the current 15 row go
                                                            ' on. The others continue n4.
                                                            Select Case k
                                                                Case k2 'j1
                                                                Case k4 'j2
                                                                Case Else
                                                                    Continue For
                                                            End Select


                                                            ' The key j is k2 or k4. k3, k5 and m4 are matched
                                                            ' against i1 only much later, in the t block inside
                                                            ' n3.
                                                            j = myGlobalData.vPozicProtivnik12(n4, 0)
                                                            k3 = myGlobalData.vPozicProtivnik12(n4, 1)
                                                            k5 = myGlobalData.vPozicProtivnik12(n4, 2)
                                                            m4 = myGlobalData.vPozicProtivnik12(n4, 3)
                                                            l5 = myGlobalData.vPozicProtivnik12(n4, 4)
                                                            m6 = myGlobalData.vPozicProtivnik12(n4, 5)

                                                            ' l5 and m6 must both pass, or the Else continues
                                                            ' n4.
                                                            values_check_12 = (Not myGlobalData.f2.fAdvantage_prize_4Z(l5)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(m6))
                                                            If values_check_12 Then
                                                                values_check = True
                                                            Else
                                                                Continue For
                                                            End If

                                                            'xartiq 2 prav vform 12

                                                            If values_check Then

                                                                ' h is the other of k2 and k4, and it keys the
                                                                ' partner 12 row searched next.
                                                                k = 0
                                                                ' Example: k2 = 3, k4 = 8 and j = 3 give h = 8, so
                                                                ' only opponent 12 rows keyed 8 can be the partner.
                                                                If k = 0 Then
                                                                    Select Case j
                                                                        Case k2 'j1
                                                                            h = k4 'j2
                                                                            k = 1
                                                                    End Select
                                                                End If

                                                                ' Tried only when j did not equal k2, which leaves j
                                                                ' equal to k4 and h equal to k2.
                                                                If k = 0 Then
                                                                    Select Case j
                                                                        Case k4 'j2
                                                                            h = k2 'j1
                                                                            k = 1
                                                                    End Select
                                                                End If

                                                                If k = 1 Then

                                                                    values_check = True
                                                                    If values_check Then

                                                                        ' This is a full second pass over the opponent's 12
                                                                        ' table for each accepted n4 row.
                                                                        For n5 As Integer = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                            ' When k2 = k4, h equals j, and the n4 row itself
                                                                            ' can be taken again as its own partner.
                                                                            k = myGlobalData.vPozicProtivnik12(n5, 0)
                                                                            If k = h Then
                                                                                j = myGlobalData.vPozicProtivnik12(n5, 0)
                                                                                ' k7, l7 and i2 become the keys for the last 24
                                                                                ' scan. i4 and kl, columns 4 and 5, are checked
                                                                                ' first.
                                                                                k7 = myGlobalData.vPozicProtivnik12(n5, 1)
                                                                                l7 = myGlobalData.vPozicProtivnik12(n5, 2)
                                                                                i2 = myGlobalData.vPozicProtivnik12(n5, 3)
                                                                                i4 = myGlobalData.vPozicProtivnik12(n5, 4)
                                                                                kl = myGlobalData.vPozicProtivnik12(n5, 5)
                                                                                'xartiq 15,1 prav vform 12
                                                                                values_check_12 = (Not myGlobalData.f2.fAdvantage_prize_4Z(i4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(kl))

                                                                                ' A failing pair continues n5 with the next opponent
                                                                                ' 12 row.
                                                                                If values_check_12 Then
                                                                                    values_check = True
                                                                                Else
                                                                                    Continue For
                                                                                End If

                                                                                If values_check Then
                                                                                    '*********************************************************************************
                                                                                    'THIS IS EXSPERIMENT PLACE
                                                                                    values_check_12 = True
                                                                                    If values_check_12 Then
                                                                                        values_check_24 = True
                                                                                        If values_check_24 Then
                                                                                            For n3 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                k = myGlobalData.vPozicProtivnik24(n3, 0)
                                                                                                ' Example: k7 = 5, l7 = 14 and i2 = 22 admit only
                                                                                                ' opponent 24 rows keyed 5, 14 or 22, and m5
                                                                                                ' receives that key.
                                                                                                Select Case k
                                                                                                    Case k7
                                                                                                    Case l7
                                                                                                    Case i2
                                                                                                    Case Else
                                                                                                        Continue For
                                                                                                End Select

                                                                                                ' k1, i6 and i8 (columns 1, 4 and 5) are checked
                                                                                                ' together below.
                                                                                                k1 = myGlobalData.vPozicProtivnik24(n3, 1)
                                                                                                i6 = myGlobalData.vPozicProtivnik24(n3, 4)
                                                                                                i8 = myGlobalData.vPozicProtivnik24(n3, 5)
                                                                                                ' m1 and m3 (columns 2 and 3) are used only by the
                                                                                                ' pair test against l2 and l4.
                                                                                                m1 = myGlobalData.vPozicProtivnik24(n3, 2)
                                                                                                ' m3 is reused here for column 3 of this 24 row. Its
                                                                                                ' earlier value was already checked.
                                                                                                m3 = myGlobalData.vPozicProtivnik24(n3, 3)
                                                                                                m5 = myGlobalData.vPozicProtivnik24(n3, 0)

                                                                                                ' This skips a 24 row whose columns 2 and 3 repeat
                                                                                                ' the first 24 row's l2 and l4 in either order.
                                                                                                If (m1 = l2 And m3 = l4) Or (m3 = l2 And m1 = l4) Then
                                                                                                    ' The excluded pair continues n3 with the next
                                                                                                    ' opponent 24 row.
                                                                                                    Continue For
                                                                                                End If

                                                                                                ' Because And does not short-circuit,
                                                                                                ' fAdvantage_prize_4Z is called for all three points
                                                                                                ' of every row that reaches this line.
                                                                                                values_check_24 = (Not myGlobalData.f2.fAdvantage_prize_4Z(k1)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i6)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i8))

                                                                                                ' If any of the three fails, the Else continues n3.
                                                                                                If values_check_24 Then
                                                                                                    values_check_12 = True
                                                                                                Else
                                                                                                    Continue For
                                                                                                End If

                                                                                                If values_check_12 Then
                                                                                                    values_check_24 = True
                                                                                                Else
                                                                                                    Continue For
                                                                                                End If
                                                                                                'xartiq 12 prav vform 24

                                                                                                If values_check_12 Then

                                                                                                    ' x and w are the two of k7, l7, i2 other than m5.
                                                                                                    ' The first matching case decides when two of them
                                                                                                    ' are equal.
                                                                                                    k = 0

                                                                                                    ' Example: m5 = 22 with k7 = 5, l7 = 14 and i2 = 22.
                                                                                                    ' Only the third block matches, giving x = 5 and w =
                                                                                                    ' 14.
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case k7
                                                                                                                x = l7
                                                                                                                w = i2
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case l7
                                                                                                                x = k7
                                                                                                                w = i2
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If k = 0 Then
                                                                                                        Select Case m5
                                                                                                            Case i2
                                                                                                                x = k7
                                                                                                                w = l7
                                                                                                                k = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' u and s are the two of k3, k5, m4 other than i1.
                                                                                                    ' If i1 is not among them, t stays 0 and no move
                                                                                                    ' comes from this row.
                                                                                                    t = 0
                                                                                                    ' Example: k3 = 6, k5 = 11, m4 = 2 and i1 = 11. The
                                                                                                    ' second block matches, giving u = 6 and s = 2.
                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case k3
                                                                                                                u = k5
                                                                                                                s = m4
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case k5
                                                                                                                u = k3
                                                                                                                s = m4
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    If t = 0 Then
                                                                                                        Select Case i1
                                                                                                            Case m4
                                                                                                                u = k3
                                                                                                                s = k5
                                                                                                                t = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' Both leftover pairs must have been found before
                                                                                                    ' they can be joined.
                                                                                                    If k = 1 And t = 1 Then

                                                                                                        ' Same join as in attack mode. The first shared
                                                                                                        ' point in the order x=u, x=s, w=u, w=s wins, and y
                                                                                                        ' and u3 are the leftovers.
                                                                                                        z = 0
                                                                                                        ' Example: x = 4, w = 9, u = 9 and s = 2. x matches
                                                                                                        ' neither u nor s, and w = u, so y = 4 and u3 = 2.
                                                                                                        If z = 0 Then
                                                                                                            Select Case x
                                                                                                                Case u
                                                                                                                    y = w
                                                                                                                    u3 = s
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        If z = 0 Then
                                                                                                            Select Case x
                                                                                                                Case s
                                                                                                                    y = w
                                                                                                                    u3 = u
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        If z = 0 Then
                                                                                                            Select Case w
                                                                                                                Case u
                                                                                                                    y = x
                                                                                                                    u3 = s
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If
                                                                                                        If z = 0 Then
                                                                                                            Select Case w
                                                                                                                Case s
                                                                                                                    y = x
                                                                                                                    u3 = u
                                                                                                                    z = 1
                                                                                                            End Select
                                                                                                        End If

                                                                                                        ' With no shared point, the n3 loop moves on to its
                                                                                                        ' next row.
                                                                                                        If z = 1 Then

                                                                                                            ' The two leftovers are the last points checked
                                                                                                            ' before the move is stored and every loop ends.
                                                                                                            values_check_12 = (Not myGlobalData.f2.fAdvantage_prize_4Z(y)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(u3))
                                                                                                            ' A failing y or u3 continues n3. The earlier steps
                                                                                                            ' of the chain are not retried.
                                                                                                            If values_check_12 Then
                                                                                                                ' The result goes into vPozicIgrok, the same field
                                                                                                                ' the attack branch uses. The stored point is
                                                                                                                ' therefore the rival's own target i1.
                                                                                                                myGlobalData.vPozicIgrok = i1
                                                                                                                ' vFlag3 is set only here and on the attack branch's
                                                                                                                ' success path. A value left from an earlier call
                                                                                                                ' stays when this branch finds nothing.
                                                                                                                vFlag3 = 1
                                                                                                                ' The search stops at the first passing chain in the
                                                                                                                ' opponent's table order, and the later 27 rows are
                                                                                                                ' never examined.
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If

                                                                                                Else
                                                                                                    Continue For
                                                                                                End If
                                                                                            Next n3
                                                                                        End If
                                                                                    End If
                                                                                    '*********************************************************************************
                                                                                Else
                                                                                    Continue For
                                                                                End If
                                                                            Else
                                                                                ' Rows whose key is not h are passed over, and this
                                                                                ' Else continues n5.
                                                                                Continue For
                                                                            End If
                                                                        Next n5
                                                                    End If
                                                                    'xartiq 2 prav vform 12 end
                                                                    '*************************
                                                                Else
                                                                    Continue For

                                                                End If
                                                                'xartiq 15,1 prav vform 12 end

                                                            Else
                                                                Continue For
                                                            End If
                                                        Next n4
                                                    Else
                                                        ' This Else lies outside the n4 loop, so a failing
                                                        ' m3 continues n2 with the next opponent 15 row.
                                                        Continue For
                                                    End If
                                                Else
                                                    Continue For
                                                End If
                                            Else
                                                Continue For
                                            End If
                                            '*********************************************************************************
                                        Next n2
                                    Else
                                        Continue For
                                    End If
                                Else
                                    ' This continues n1, so the next opponent 24 row is tried for
                                    ' the same 27 row.
                                    Continue For
                                End If
                            ' Opponent 24 rows whose key is not i1 land here and continue n1.
                            Case Else
                                Continue For
                        End Select
                    Next n1
                Else
                    Continue For
                End If
            Next m
        End If
        'Играя да НЕпечеля ПРЕДИМСТВО получаване.
        '--------------------------------------------------------------------------------------------
    End Sub

End Class

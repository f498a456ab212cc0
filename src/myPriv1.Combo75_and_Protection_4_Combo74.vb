' Searches the position tables in myGlobalData for one value and, on the first complete match,
' stores it in vPozicIgrok, sets vFlag3 to 1 and returns at once. fCombo75 follows a chain of rows
' through the tables suffixed 31, 15 and 24. Its n argument picks the tables: n = 2 reads the
' vPozicIgrok tables, n = 1 reads the vPozicProtivnik tables, and any other n does nothing.
' fProtection_4_Combo74 follows a chain through the vPozicProtivnik 20, 30 and 15 tables in the
' same way. At each step a row is matched by its column 0 against values taken from earlier rows,
' then filtered through Boolean checks called on f2. Neither method clears vPozicIgrok or vFlag3
' when nothing is found, so values set before the call survive a miss.
Partial Public Class myPriv1



    ''' <summary>
    ''' Tries every row combination in loop order: i1, then i2, i02, i3, i11 and i31. The first
    ''' combination that passes every check and is accepted by fCourseIsResolved_2 is the one
    ''' returned. The n = 2 and n = 1 blocks have the same shape. They differ only in the tables
    ''' they read and in which f2 checks guard each value. The two blocks are separate Ifs rather
    ''' than ElseIf, but n does not change, so at most one of them runs.
    ''' </summary>
    Private Sub fCombo75(ByVal n As Integer)
        'da zemem ot prostranstvoto vlijanie protivnika

        If n = 2 Then

            ' Each 31 row gives x0, the key for the 15 table, and three values x1, x2 and x8 that
            ' the 24 table is later matched against. xE is used only to reject a second 15 row
            ' whose column 3 equals it.
            For i1 As Integer = 0 To myGlobalData.vNumPozicIgrok31 - 1
                Dim x0 As Integer = myGlobalData.vPozicIgrok31(i1, 0) 'pikove
                Dim x1 As Integer = myGlobalData.vPozicIgrok31(i1, 1)
                Dim x2 As Integer = myGlobalData.vPozicIgrok31(i1, 2)
                Dim x8 As Integer = myGlobalData.vPozicIgrok31(i1, 3) 'baza
                Dim xE As Integer = myGlobalData.vPozicIgrok31(i1, 4)

                ' b1 is always True, so this If never filters anything and the block always runs.
                Dim b1 As Boolean = True
                If b1 Then
                    ' Visits every 15 row whose column 0 equals x0; Case Else skips all other
                    ' rows. Several rows may share that key, and each one is tried in turn.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        Dim x00 As Integer = myGlobalData.vPozicIgrok15(i2, 0)
                        Select Case x00
                            Case x0
                                Dim x10 As Integer = myGlobalData.vPozicIgrok15(i2, 0)
                                Dim x11 As Integer = myGlobalData.vPozicIgrok15(i2, 1)
                                Dim x12 As Integer = myGlobalData.vPozicIgrok15(i2, 2)
                                ' Columns 6 and 7 (x18, x1E) are tested right below. Columns 1 and
                                ' 2 (x11, x12) become the keys of the last 24 search. Column 3
                                ' (x88) is what tells this row apart from the second 15 row.
                                Dim x18 As Integer = myGlobalData.vPozicIgrok15(i2, 6)
                                Dim x1E As Integer = myGlobalData.vPozicIgrok15(i2, 7)
                                Dim x88 As Integer = myGlobalData.vPozicIgrok15(i2, 3)

                                ' VB And does not short-circuit, so both fAdvantage_loss calls run
                                ' even when the first one already decides the result. The row is
                                ' kept only when both calls return False.
                                If (Not f2.fAdvantage_loss(x18)) And (Not f2.fAdvantage_loss(x1E)) Then
                                    ' A second pass over the same table with the same key x0.
                                    ' Together with the first pass, it forms pairs of rows (i2,
                                    ' i02) that share column 0; the pair may at first be the same
                                    ' row.
                                    For i02 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        Dim x002 As Integer = myGlobalData.vPozicIgrok15(i02, 0)
                                        Select Case x002
                                            Case x0
                                                Dim x102 As Integer = myGlobalData.vPozicIgrok15(i02, 0)
                                                Dim x112 As Integer = myGlobalData.vPozicIgrok15(i02, 1)
                                                Dim x122 As Integer = myGlobalData.vPozicIgrok15(i02, 2)
                                                Dim x182 As Integer = myGlobalData.vPozicIgrok15(i02, 6)
                                                Dim x1E2 As Integer = myGlobalData.vPozicIgrok15(i02, 7)
                                                Dim x882 As Integer = myGlobalData.vPozicIgrok15(i02, 3)

                                                ' x88 <> x882 drops any pair whose column 3 values
                                                ' are equal, so a row paired with itself never
                                                ' passes. For example, x88 = 12 and x882 = 12 are
                                                ' rejected even when i02 differs from i2. xE <> x882
                                                ' also rejects a second row whose column 3 equals
                                                ' column 4 of the 31 row.
                                                If (x88 <> x882) And (xE <> x882) And (Not f2.fAdvantage_loss(x182)) And (Not f2.fAdvantage_loss(x1E2)) Then
                                                    ' b2 and b3 below are both always True, so neither
                                                    ' of their Ifs filters anything.
                                                    Dim b2 As Boolean = True
                                                    If b2 Then
                                                        Dim b3 As Boolean = True
                                                        If b3 Then
                                                            ' Walks the 24 table for rows keyed by any one of
                                                            ' x1, x2 or x8. Columns 2 and 3 (x22, x23) are kept
                                                            ' so that a later 24 row with the same pair can be
                                                            ' rejected.
                                                            For i3 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                Dim x20 As Integer = myGlobalData.vPozicIgrok24(i3, 0)
                                                                Select Case x20
                                                                    Case x1, x2, x8
                                                                        Dim x21 As Integer = myGlobalData.vPozicIgrok24(i3, 1)
                                                                        Dim x24 As Integer = myGlobalData.vPozicIgrok24(i3, 4)
                                                                        Dim x25 As Integer = myGlobalData.vPozicIgrok24(i3, 5)
                                                                        Dim x22 As Integer = myGlobalData.vPozicIgrok24(i3, 2)
                                                                        Dim x23 As Integer = myGlobalData.vPozicIgrok24(i3, 3)
                                                                        Dim xA As Integer = myGlobalData.vPozicIgrok24(i3, 0)

                                                                        ' Columns 1, 4 and 5 of this 24 row must all fail
                                                                        ' fAdvantage_loss. Columns 2 and 3 are not checked
                                                                        ' here; they are only compared later.
                                                                        If (Not f2.fAdvantage_loss(x21)) And (Not f2.fAdvantage_loss(x24)) And (Not f2.fAdvantage_loss(x25)) Then
                                                                            Dim vFlag1 As Integer = 0
                                                                            ' The three lines below put the two members of {x1,
                                                                            ' x2, x8} other than x20 into x9 and xC, and vFlag1
                                                                            ' stops later lines from overwriting them. For
                                                                            ' example, x1 = 5, x2 = 7, x8 = 9 and x20 = 7 give
                                                                            ' x9 = 5 and xC = 9. The Case already guarantees
                                                                            ' that x20 is one of the three, so vFlag1 always
                                                                            ' ends at 1. If two of the values are equal, the
                                                                            ' earliest matching line wins.
                                                                            Dim x9, xC As Integer
                                                                            'otbirame prijatelskoto prostranstvo izlizashto ot dumata
                                                                            If vFlag1 = 0 Then If x20 = x1 Then x9 = x2 : xC = x8 : vFlag1 = 1
                                                                            If vFlag1 = 0 Then If x20 = x2 Then x9 = x1 : xC = x8 : vFlag1 = 1
                                                                            If vFlag1 = 0 Then If x20 = x8 Then x9 = x1 : xC = x2 : vFlag1 = 1
                                                                            'na osnova ostavashtata 15-ka

                                                                            If vFlag1 = 1 Then
                                                                                ' A third pass over the 15 table, now keyed by x9 or
                                                                                ' xC, the two 31 values that x20 did not match.
                                                                                For i11 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                    Dim x01 As Integer = myGlobalData.vPozicIgrok15(i11, 0)
                                                                                    Select Case x01
                                                                                        Case x9, xC
                                                                                            Dim x13 As Integer = myGlobalData.vPozicIgrok15(i11, 0)
                                                                                            Dim x14 As Integer = myGlobalData.vPozicIgrok15(i11, 1)
                                                                                            Dim x15 As Integer = myGlobalData.vPozicIgrok15(i11, 2)
                                                                                            Dim x19 As Integer = myGlobalData.vPozicIgrok15(i11, 6)
                                                                                            Dim x1F As Integer = myGlobalData.vPozicIgrok15(i11, 7)
                                                                                            Dim x89 As Integer = myGlobalData.vPozicIgrok15(i11, 3)

                                                                                            ' The Then branch is empty, so a row whose columns 6
                                                                                            ' and 7 equal x182 and x1E2 of row i02, in either
                                                                                            ' order, is skipped. For example, x19 = 4 and x1F =
                                                                                            ' 9 against x182 = 9 and x1E2 = 4 is skipped.
                                                                                            If ((x19 = x182) And (x1F = x1E2)) Or ((x1F = x182) And (x19 = x1E2)) Then

                                                                                            Else
                                                                                                ' The surviving row's own columns 6 and 7 must both
                                                                                                ' fail fAdvantage_loss before the two 15 rows are
                                                                                                ' joined.
                                                                                                If (Not f2.fAdvantage_loss(x19)) And (Not f2.fAdvantage_loss(x1F)) Then
                                                                                                    ' vFlag2 only records that x01 matched x9 or xC. The
                                                                                                    ' Case already ensures this, so vFlag2 is 1 on every
                                                                                                    ' path that reaches the test further down.
                                                                                                    Dim vFlag2 As Integer = 0
                                                                                                    If vFlag2 = 0 Then If x01 = x9 Then xA = xC : vFlag2 = 1
                                                                                                    If vFlag2 = 0 Then If x01 = xC Then xA = x9 : vFlag2 = 1
                                                                                                    'otbirame prijatelskata 15-ka ot livata i desnta strana
                                                                                                    Dim vFlag5 As Integer = 0
                                                                                                    ' Looks for a value that row i02 (x112, x122) shares
                                                                                                    ' with row i11 (x14, x15). x16 becomes the other
                                                                                                    ' value of row i02 and x17 the other value of row
                                                                                                    ' i11, and the first matching line wins. For
                                                                                                    ' example, x112 = 3, x122 = 4, x14 = 4, x15 = 6 fail
                                                                                                    ' the first two lines; the third gives x16 = 3 and
                                                                                                    ' x17 = 6. With no shared value, vFlag5 stays 0.
                                                                                                    Dim x16, x17 As Integer
                                                                                                    If vFlag5 = 0 Then If x112 = x14 Then x16 = x122 : x17 = x15 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x112 = x15 Then x16 = x122 : x17 = x14 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x122 = x14 Then x16 = x112 : x17 = x15 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x122 = x15 Then x16 = x112 : x17 = x14 : vFlag5 = 1

                                                                                                    ' Only vFlag5 can actually be 0 here, when rows i02
                                                                                                    ' and i11 share nothing in columns 1 and 2; such a
                                                                                                    ' combination is dropped.
                                                                                                    If (vFlag2 = 1) And (vFlag5 = 1) Then
                                                                                                        'da vidim dali mozhe da dade preimush4estvo
                                                                                                        If (Not f2.fAdvantage_loss(x16)) And (Not f2.fAdvantage_loss(x17)) Then
                                                                                                            ' The last pass: 24 rows keyed by x11 or x12, the
                                                                                                            ' column 1 and 2 values of the first 15 row i2. x201
                                                                                                            ' is the candidate that may be returned.
                                                                                                            For i31 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                Dim x201 As Integer = myGlobalData.vPozicIgrok24(i31, 0)
                                                                                                                Select Case x201
                                                                                                                    Case x11, x12
                                                                                                                        Dim x26 As Integer = myGlobalData.vPozicIgrok24(i31, 1)
                                                                                                                        Dim x27 As Integer = myGlobalData.vPozicIgrok24(i31, 4)
                                                                                                                        Dim x28 As Integer = myGlobalData.vPozicIgrok24(i31, 5)
                                                                                                                        Dim x29 As Integer = myGlobalData.vPozicIgrok24(i31, 2)
                                                                                                                        Dim x2C As Integer = myGlobalData.vPozicIgrok24(i31, 3)
                                                                                                                        Dim x2D As Integer = myGlobalData.vPozicIgrok24(i31, 0)

                                                                                                                        ' Both empty branches skip a row whose columns 2 and
                                                                                                                        ' 3 equal x22 and x23 of row i3, in either order.
                                                                                                                        ' For example, x29 = 8 and x2C = 3 against x22 = 3
                                                                                                                        ' and x23 = 8 is skipped; only the Else branch goes
                                                                                                                        ' on.
                                                                                                                        If (x29 = x22) And (x2C = x23) Then

                                                                                                                        ElseIf (x29 = x23) And (x2C = x22) Then

                                                                                                                        Else

                                                                                                                            ' Columns 1, 4 and 5 are each passed to
                                                                                                                            ' fNotToLoseAdvantage together with column 2 (x29)
                                                                                                                            ' and the fixed arguments -1 and 0. Here all three
                                                                                                                            ' calls must return True; the result is not negated
                                                                                                                            ' as in the fAdvantage_loss tests.
                                                                                                                            If (f2.fNotToLoseAdvantage(x26, x29, -1, 0)) And (f2.fNotToLoseAdvantage(x27, x29, -1, 0)) And (f2.fNotToLoseAdvantage(x28, x29, -1, 0)) Then
                                                                                                                                'ide chetvarta 24-ka

                                                                                                                                Dim vFlag4 As Integer = 0
                                                                                                                                ' xB is the member of {x11, x12} that x201 did not
                                                                                                                                ' match, so the Case makes vFlag4 always 1. If x11
                                                                                                                                ' equals x12, the first line fires and xB equals
                                                                                                                                ' x201.
                                                                                                                                Dim xB As Integer
                                                                                                                                If vFlag4 = 0 Then If x201 = x11 Then xB = x12 : vFlag4 = 1
                                                                                                                                If vFlag4 = 0 Then If x201 = x12 Then xB = x11 : vFlag4 = 1

                                                                                                                                If vFlag4 = 1 Then
                                                                                                                                    ' The remaining key of row i2 must also fail
                                                                                                                                    ' fAdvantage_loss before the candidate is offered.
                                                                                                                                    If Not f2.fAdvantage_loss(xB) Then

                                                                                                                                        ' fCourseIsResolved_2 receives the candidate and n;
                                                                                                                                        ' only when it returns True is x201 stored. Exit Sub
                                                                                                                                        ' then ends the whole search at once, so no later
                                                                                                                                        ' row combination is looked at.
                                                                                                                                        If f2.fCourseIsResolved_2(x201, n) Then
                                                                                                                                            vPozicIgrok = x201
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
                                                                                                                                        End If

                                                                                                                                    End If
                                                                                                                                End If


                                                                                                                            End If

                                                                                                                        End If
                                                                                                                    ' All the Case Else arms are empty; a row that does
                                                                                                                    ' not match simply falls through to Next.
                                                                                                                    Case Else
                                                                                                                End Select
                                                                                                            Next


                                                                                                        End If

                                                                                                    End If
                                                                                                End If
                                                                                            End If

                                                                                        Case Else
                                                                                    End Select
                                                                                Next

                                                                            End If

                                                                        End If
                                                                    Case Else
                                                                End Select
                                                            Next


                                                        End If
                                                    End If

                                                End If
                                            Case Else
                                        End Select
                                    Next

                                End If
                            Case Else
                        End Select
                    Next

                End If
            Next
        End If

        ' The same chain as the n = 2 block, read from the vPozicProtivnik tables. Each Not
        ' fAdvantage_loss test there becomes Not fAdvantage_prize_4Z here. The last 24 row is
        ' tested with Not fAdvantage_prize instead of fNotToLoseAdvantage. The value found is
        ' still written to vPozicIgrok.
        If n = 1 Then

            ' Each opponent 31 row gives the 15 key x0, the three 24 keys x1, x2 and x8, and xE
            ' for rejecting a second 15 row.
            For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                Dim x0 As Integer = myGlobalData.vPozicProtivnik31(i1, 0) 'pikove
                Dim x1 As Integer = myGlobalData.vPozicProtivnik31(i1, 1)
                Dim x2 As Integer = myGlobalData.vPozicProtivnik31(i1, 2)
                Dim x8 As Integer = myGlobalData.vPozicProtivnik31(i1, 3) 'baza
                Dim xE As Integer = myGlobalData.vPozicProtivnik31(i1, 4)

                Dim b1 As Boolean = True
                If b1 Then
                    ' 15 rows keyed by x0; several may match, and each is tried.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        Dim x00 As Integer = myGlobalData.vPozicProtivnik15(i2, 0)
                        Select Case x00
                            Case x0
                                Dim x10 As Integer = myGlobalData.vPozicProtivnik15(i2, 0)
                                Dim x11 As Integer = myGlobalData.vPozicProtivnik15(i2, 1)
                                Dim x12 As Integer = myGlobalData.vPozicProtivnik15(i2, 2)
                                Dim x18 As Integer = myGlobalData.vPozicProtivnik15(i2, 6)
                                Dim x1E As Integer = myGlobalData.vPozicProtivnik15(i2, 7)
                                Dim x88 As Integer = myGlobalData.vPozicProtivnik15(i2, 3)

                                ' Both columns 6 and 7 of the first 15 row must fail
                                ' fAdvantage_prize_4Z; both calls are always evaluated.
                                If (Not f2.fAdvantage_prize_4Z(x18)) And (Not f2.fAdvantage_prize_4Z(x1E)) Then
                                    For i02 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        Dim x002 As Integer = myGlobalData.vPozicProtivnik15(i02, 0)
                                        Select Case x002
                                            Case x0
                                                Dim x102 As Integer = myGlobalData.vPozicProtivnik15(i02, 0)
                                                Dim x112 As Integer = myGlobalData.vPozicProtivnik15(i02, 1)
                                                Dim x122 As Integer = myGlobalData.vPozicProtivnik15(i02, 2)
                                                Dim x182 As Integer = myGlobalData.vPozicProtivnik15(i02, 6)
                                                Dim x1E2 As Integer = myGlobalData.vPozicProtivnik15(i02, 7)
                                                Dim x882 As Integer = myGlobalData.vPozicProtivnik15(i02, 3)

                                                ' The second 15 row needs the same key x0 but a
                                                ' column 3 value different from both the first row's
                                                ' column 3 and xE. That rules out pairing a row with
                                                ' itself.
                                                If (x88 <> x882) And (xE <> x882) And (Not f2.fAdvantage_prize_4Z(x182)) And (Not f2.fAdvantage_prize_4Z(x1E2)) Then
                                                    Dim b2 As Boolean = True
                                                    If b2 Then
                                                        Dim b3 As Boolean = True
                                                        If b3 Then
                                                            ' 24 rows keyed by any of x1, x2 or x8. x22 and x23
                                                            ' are kept to reject a later 24 row with the same
                                                            ' pair.
                                                            For i3 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                Dim x20 As Integer = myGlobalData.vPozicProtivnik24(i3, 0)
                                                                Select Case x20
                                                                    Case x1, x2, x8
                                                                        Dim x21 As Integer = myGlobalData.vPozicProtivnik24(i3, 1)
                                                                        Dim x24 As Integer = myGlobalData.vPozicProtivnik24(i3, 4)
                                                                        Dim x25 As Integer = myGlobalData.vPozicProtivnik24(i3, 5)
                                                                        Dim x22 As Integer = myGlobalData.vPozicProtivnik24(i3, 2)
                                                                        Dim x23 As Integer = myGlobalData.vPozicProtivnik24(i3, 3)
                                                                        Dim xA As Integer = myGlobalData.vPozicProtivnik24(i3, 0)

                                                                        ' Columns 1, 4 and 5 of this 24 row must all fail
                                                                        ' fAdvantage_prize_4Z.
                                                                        If (Not f2.fAdvantage_prize_4Z(x21)) And (Not f2.fAdvantage_prize_4Z(x24)) And (Not f2.fAdvantage_prize_4Z(x25)) Then
                                                                            Dim vFlag1 As Integer = 0
                                                                            ' Picks the two members of {x1, x2, x8} that x20 did
                                                                            ' not match, earliest line first. The Case
                                                                            ' guarantees a match, so vFlag1 always ends at 1.
                                                                            Dim x9, xC As Integer
                                                                            'otbirame prijatelskoto prostranstvo izlizashto ot dumata
                                                                            If vFlag1 = 0 Then If x20 = x1 Then x9 = x2 : xC = x8 : vFlag1 = 1
                                                                            If vFlag1 = 0 Then If x20 = x2 Then x9 = x1 : xC = x8 : vFlag1 = 1
                                                                            If vFlag1 = 0 Then If x20 = x8 Then x9 = x1 : xC = x2 : vFlag1 = 1
                                                                            'na osnova ostavashtata 15-ka

                                                                            If vFlag1 = 1 Then
                                                                                ' 15 rows keyed by x9 or xC, the two 31 values not
                                                                                ' taken by x20.
                                                                                For i11 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                    Dim x01 As Integer = myGlobalData.vPozicProtivnik15(i11, 0)
                                                                                    Select Case x01
                                                                                        Case x9, xC
                                                                                            Dim x13 As Integer = myGlobalData.vPozicProtivnik15(i11, 0)
                                                                                            Dim x14 As Integer = myGlobalData.vPozicProtivnik15(i11, 1)
                                                                                            Dim x15 As Integer = myGlobalData.vPozicProtivnik15(i11, 2)
                                                                                            Dim x19 As Integer = myGlobalData.vPozicProtivnik15(i11, 6)
                                                                                            Dim x1F As Integer = myGlobalData.vPozicProtivnik15(i11, 7)
                                                                                            Dim x89 As Integer = myGlobalData.vPozicProtivnik15(i11, 3)

                                                                                            ' A row whose columns 6 and 7 repeat those of row
                                                                                            ' i02, in either order, falls into the empty Then
                                                                                            ' branch and is skipped.
                                                                                            If ((x19 = x182) And (x1F = x1E2)) Or ((x1F = x182) And (x19 = x1E2)) Then

                                                                                            Else
                                                                                                If (Not f2.fAdvantage_prize_4Z(x19)) And (Not f2.fAdvantage_prize_4Z(x1F)) Then
                                                                                                    Dim vFlag2 As Integer = 0
                                                                                                    If vFlag2 = 0 Then If x01 = x9 Then xA = xC : vFlag2 = 1
                                                                                                    If vFlag2 = 0 Then If x01 = xC Then xA = x9 : vFlag2 = 1
                                                                                                    'otbirame prijatelskata 15-ka ot livata i desnta strana
                                                                                                    Dim vFlag5 As Integer = 0
                                                                                                    ' The shared-value join between rows i02 and i11, as
                                                                                                    ' in the n = 2 block. x16 and x17 are the values
                                                                                                    ' left over on each side, and vFlag5 stays 0 when
                                                                                                    ' nothing is shared.
                                                                                                    Dim x16, x17 As Integer
                                                                                                    If vFlag5 = 0 Then If x112 = x14 Then x16 = x122 : x17 = x15 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x112 = x15 Then x16 = x122 : x17 = x14 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x122 = x14 Then x16 = x112 : x17 = x15 : vFlag5 = 1
                                                                                                    If vFlag5 = 0 Then If x122 = x15 Then x16 = x112 : x17 = x14 : vFlag5 = 1

                                                                                                    ' A combination continues only when rows i02 and i11
                                                                                                    ' shared a value and both leftover values fail
                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                    If (vFlag2 = 1) And (vFlag5 = 1) Then
                                                                                                        'da vidim dali mozhe da dade preimush4estvo
                                                                                                        If (Not f2.fAdvantage_prize_4Z(x16)) And (Not f2.fAdvantage_prize_4Z(x17)) Then
                                                                                                            ' The final 24 search, keyed by x11 or x12 of the
                                                                                                            ' first 15 row; x201 is the candidate.
                                                                                                            For i31 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                Dim x201 As Integer = myGlobalData.vPozicProtivnik24(i31, 0)
                                                                                                                Select Case x201
                                                                                                                    Case x11, x12
                                                                                                                        Dim x26 As Integer = myGlobalData.vPozicProtivnik24(i31, 1)
                                                                                                                        Dim x27 As Integer = myGlobalData.vPozicProtivnik24(i31, 4)
                                                                                                                        Dim x28 As Integer = myGlobalData.vPozicProtivnik24(i31, 5)
                                                                                                                        Dim x29 As Integer = myGlobalData.vPozicProtivnik24(i31, 2)
                                                                                                                        Dim x2C As Integer = myGlobalData.vPozicProtivnik24(i31, 3)
                                                                                                                        Dim x2D As Integer = myGlobalData.vPozicProtivnik24(i31, 0)

                                                                                                                        ' A row whose columns 2 and 3 equal x22 and x23 of
                                                                                                                        ' row i3, in either order, is skipped by the empty
                                                                                                                        ' branches.
                                                                                                                        If (x29 = x22) And (x2C = x23) Then

                                                                                                                        ElseIf (x29 = x23) And (x2C = x22) Then

                                                                                                                        Else

                                                                                                                            ' All three fAdvantage_prize calls must return
                                                                                                                            ' False. Each is passed column 2 (x29) as its second
                                                                                                                            ' argument and -1 and 0 as the others, and And
                                                                                                                            ' evaluates all three.
                                                                                                                            If (Not f2.fAdvantage_prize(x26, x29, -1, 0)) And (Not f2.fAdvantage_prize(x27, x29, -1, 0)) And (Not f2.fAdvantage_prize(x28, x29, -1, 0)) Then
                                                                                                                                'ide chetvarta 24-ka

                                                                                                                                Dim vFlag4 As Integer = 0
                                                                                                                                ' xB is the other member of {x11, x12}; it must fail
                                                                                                                                ' fAdvantage_prize_4Z before fCourseIsResolved_2 is
                                                                                                                                ' asked.
                                                                                                                                Dim xB As Integer
                                                                                                                                If vFlag4 = 0 Then If x201 = x11 Then xB = x12 : vFlag4 = 1
                                                                                                                                If vFlag4 = 0 Then If x201 = x12 Then xB = x11 : vFlag4 = 1

                                                                                                                                If vFlag4 = 1 Then
                                                                                                                                    If Not f2.fAdvantage_prize_4Z(xB) Then

                                                                                                                                        ' fCourseIsResolved_2 is called with n = 1 here. On
                                                                                                                                        ' True, the opponent-table value is stored in
                                                                                                                                        ' vPozicIgrok, vFlag3 is set to 1 and the search
                                                                                                                                        ' stops.
                                                                                                                                        If f2.fCourseIsResolved_2(x201, n) Then
                                                                                                                                            vPozicIgrok = x201
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
                                                                                                                                        End If

                                                                                                                                    End If
                                                                                                                                End If


                                                                                                                            End If

                                                                                                                        End If
                                                                                                                    ' Non-matching rows fall through every empty Case
                                                                                                                    ' Else to the next loop step.
                                                                                                                    Case Else
                                                                                                                End Select
                                                                                                            Next


                                                                                                        End If

                                                                                                    End If
                                                                                                End If
                                                                                            End If

                                                                                        Case Else
                                                                                    End Select
                                                                                Next

                                                                            End If

                                                                        End If
                                                                    Case Else
                                                                End Select
                                                            Next


                                                        End If
                                                    End If

                                                End If
                                            Case Else
                                        End Select
                                    Next

                                End If
                            Case Else
                        End Select
                    Next

                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Uses only the vPozicProtivnik tables and takes no n. It follows a chain from a 20 row
    ''' through a 30 row and two 15 rows to a second 20 row. Column 0 of that last 20 row is stored
    ''' in vPozicIgrok, with vFlag3 = 1, on the first full match. Unlike fCombo75 there is no final
    ''' fCourseIsResolved_2 call. Acceptance rests on fPosRoundPos, fAdvantage_prize_4Z, column 8 of
    ''' the 15 rows and the Protivnik field.
    ''' </summary>
    Private Sub fProtection_4_Combo74()
        'tukashta se osiguriavame kato raspishem vsi4ki kulminaci4ni 20-ki
        'na protivnika !vajno!

        For i03 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' x80 keys both the 30 and the 15 search. x83, x84 and x85 are used twice: to accept a
            ' 15 row and to reject the final 20 row.
            Dim x80 As Integer = myGlobalData.vPozicProtivnik20(i03, 0)
            Dim x81 As Integer = myGlobalData.vPozicProtivnik20(i03, 1)
            Dim x83 As Integer = myGlobalData.vPozicProtivnik20(i03, 3)
            Dim x84 As Integer = myGlobalData.vPozicProtivnik20(i03, 4)
            Dim x85 As Integer = myGlobalData.vPozicProtivnik20(i03, 5)

            ' The outer 20 row goes on only when fPosRoundPos(x80, x81) returns True and x81 fails
            ' fAdvantage_prize_4Z.
            If (f2.fPosRoundPos(x80, x81)) And (Not f2.fAdvantage_prize_4Z(x81)) Then
                ' Only column 0 of the 30 table is read, as a presence check for x80. If several
                ' 30 rows carry that key, the inner search repeats once per row with the same
                ' outcome.
                For i30 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    Dim x800 As Integer = myGlobalData.vPozicProtivnik30(i30, 0)
                    Select Case x800
                        Case x80
                            ' 15 rows whose column 0 equals x80. Columns 1 and 2 key the next 15
                            ' search, and column 3 must differ from the next row's column 3.
                            For i10 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                Dim x00 As Integer = myGlobalData.vPozicProtivnik15(i10, 0)
                                Select Case x00
                                    Case x80
                                        Dim x10 As Integer = myGlobalData.vPozicProtivnik15(i10, 0)
                                        Dim x11 As Integer = myGlobalData.vPozicProtivnik15(i10, 1)
                                        Dim x12 As Integer = myGlobalData.vPozicProtivnik15(i10, 2)
                                        Dim x16 As Integer = myGlobalData.vPozicProtivnik15(i10, 6)
                                        Dim x17 As Integer = myGlobalData.vPozicProtivnik15(i10, 7)
                                        Dim x23 As Integer = myGlobalData.vPozicProtivnik15(i10, 3)
                                        ' Column 8 (x8C) is read only for the Protivnik rule
                                        ' below.
                                        Dim x8C As Integer = myGlobalData.vPozicProtivnik15(i10, 8)


                                        ' fPosRoundPos(x10, ·) must hold for at least one of x83,
                                        ' x84 or x85, and columns 6 and 7 must fail
                                        ' fAdvantage_prize_4Z. When Protivnik is "0", column 8 is
                                        ' ignored; when it is "+", column 8 must be 0; any other
                                        ' Protivnik value rejects every row.
                                        If (f2.fPosRoundPos(x10, x83) Or f2.fPosRoundPos(x10, x84) Or f2.fPosRoundPos(x10, x85)) And _
                                        (Not f2.fAdvantage_prize_4Z(x16)) And (Not f2.fAdvantage_prize_4Z(x17)) And _
                                        (Protivnik = "0" Or (Protivnik = "+" And x8C = 0)) Then
                                            ' 15 rows keyed by x11 or x12, the values in columns 1
                                            ' and 2 of row i10.
                                            For i01 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                Dim x01 As Integer = myGlobalData.vPozicProtivnik15(i01, 0)
                                                Select Case x01
                                                    Case x11, x12
                                                        Dim x13 As Integer = myGlobalData.vPozicProtivnik15(i01, 0)
                                                        Dim x14 As Integer = myGlobalData.vPozicProtivnik15(i01, 1)
                                                        Dim x15 As Integer = myGlobalData.vPozicProtivnik15(i01, 2)
                                                        Dim x18 As Integer = myGlobalData.vPozicProtivnik15(i01, 6)
                                                        Dim x19 As Integer = myGlobalData.vPozicProtivnik15(i01, 7)
                                                        Dim x24 As Integer = myGlobalData.vPozicProtivnik15(i01, 3)
                                                        Dim x8B As Integer = myGlobalData.vPozicProtivnik15(i01, 8)


                                                        ' The two 15 rows must differ in column 3, so a row
                                                        ' cannot pair with itself. The same column 6 and 7
                                                        ' checks and the same Protivnik and column 8 rule
                                                        ' apply to this row.
                                                        If (x23 <> x24) And _
                                                         (Not f2.fAdvantage_prize_4Z(x18)) And (Not f2.fAdvantage_prize_4Z(x19)) And _
                                                         (Protivnik = "0" Or (Protivnik = "+" And x8B = 0)) Then
                                                            ' x1A is the member of {x11, x12} that x01 did not
                                                            ' match. For example, x11 = 4, x12 = 9 and x01 = 9
                                                            ' give x1A = 4. The Case makes vFlag1 always 1, and
                                                            ' x1A must then fail fAdvantage_prize_4Z.
                                                            Dim vFlag1 As Integer = 0
                                                            Dim x1A As Integer
                                                            'najdohme vtori i ostaven na dolvete 15-ki
                                                            If vFlag1 = 0 Then If x01 = x11 Then x1A = x12 : vFlag1 = 1
                                                            If vFlag1 = 0 Then If x01 = x12 Then x1A = x11 : vFlag1 = 1

                                                            If vFlag1 = 1 Then
                                                                If Not f2.fAdvantage_prize_4Z(x1A) Then
                                                                    'pode sega da tursim v 20-ki
                                                                    For i11 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                        ' The last 20 search, keyed by x14 or x15 of row
                                                                        ' i01. x82 and x91 both hold this row's column 0,
                                                                        ' which is the value returned.
                                                                        Dim x81x As Integer = myGlobalData.vPozicProtivnik20(i11, 0)
                                                                        Select Case x81x
                                                                            Case x14, x15
                                                                                Dim x82 As Integer = x81x

                                                                                Dim x90 As Integer = myGlobalData.vPozicProtivnik20(i11, 1)
                                                                                Dim x91 As Integer = myGlobalData.vPozicProtivnik20(i11, 0)
                                                                                Dim x93 As Integer = myGlobalData.vPozicProtivnik20(i11, 3)
                                                                                Dim x94 As Integer = myGlobalData.vPozicProtivnik20(i11, 4)
                                                                                Dim x95 As Integer = myGlobalData.vPozicProtivnik20(i11, 5)

                                                                                ' Only column 3 (x93) is compared with x83, x84 and
                                                                                ' x85; if it equals any of them the row is rejected.
                                                                                ' For example, x83 = 2, x84 = 6, x85 = 8 and x93 = 6
                                                                                ' are rejected. fPosRoundPos must also hold from x91
                                                                                ' to x90 and to at least one of x93, x94 or x95, and
                                                                                ' x90 must fail fAdvantage_prize_4Z.
                                                                                If (x93 <> x83) And (x93 <> x84) And (x93 <> x85) And _
                                                                                f2.fPosRoundPos(x91, x90) And (f2.fPosRoundPos(x91, x93) Or f2.fPosRoundPos(x91, x94) Or f2.fPosRoundPos(x91, x95)) And _
                                                                                (Not f2.fAdvantage_prize_4Z(x90)) Then

                                                                                    ' x1B is the member of {x14, x15} that x81x did not
                                                                                    ' match; the Case makes vFlag2 always 1. If x14
                                                                                    ' equals x15, x1B equals x82.
                                                                                    Dim vFlag2 As Integer = 0
                                                                                    Dim x1B As Integer
                                                                                    If vFlag2 = 0 Then If x81x = x14 Then x1B = x15 : vFlag2 = 1
                                                                                    If vFlag2 = 0 Then If x81x = x15 Then x1B = x14 : vFlag2 = 1

                                                                                    If (vFlag2 = 1) Then
                                                                                        If Not f2.fAdvantage_prize_4Z(x1B) Then
                                                                                            ' The first 20 row that passes every step sets
                                                                                            ' vPozicIgrok and vFlag3, and Exit Sub ends all five
                                                                                            ' nested loops at once.
                                                                                            vPozicIgrok = x82
                                                                                            vFlag3 = 1 : Exit Sub
                                                                                        End If
                                                                                    End If

                                                                                End If

                                                                            ' Empty Case Else arms let non-matching rows fall
                                                                            ' through to Next at every level.
                                                                            Case Else
                                                                        End Select
                                                                    Next
                                                                End If

                                                            End If

                                                        End If

                                                    Case Else
                                                End Select
                                            Next

                                        End If

                                    Case Else
                                End Select
                            Next

                        Case Else
                    End Select
                Next

            End If
        Next

    End Sub

End Class

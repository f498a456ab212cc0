' Searches global position tables for a chain of linked rows and, on the first chain that passes
' every test, writes one value into myGlobalData.vPozicIgrok and sets vFlag3 to 1 before
' returning. fCombo91 runs one of two parallel passes. With n = 2 it walks the vPozicIgrok20, 13,
' 24 and 12 tables, testing values with f2.fAdvantage_loss and f2.fNotToLoseAdvantage under the
' Igrok mode. With n = 1 it walks the matching vPozicProtivnik tables, testing with
' f2.fAdvantage_prize_4Z and f2.fAdvantage_prize under the Protivnik mode. Each nested loop keeps
' only rows whose key column equals a value taken from the enclosing row, so data flows inward:
' table 20 → table 13 → three leftovers keying table 24 → table 12 → second table 24 scan. When no
' chain passes, vPozicIgrok and vFlag3 are left untouched.
Partial Public Class myPriv1

    ''' <summary>
    ''' n selects the pass: 2 for the Igrok tables and 1 for the Protivnik tables; any other value
    ''' runs neither block and returns with no effect. The search is depth-first over five nested
    ''' loops, so the result comes from the first passing chain in the row order of each table, and
    ''' the sub leaves as soon as one is found.
    ''' </summary>
    Private Sub fCombo91(ByVal n As Integer)
        ' vRes1, vRes4, vRes5 and vRes6 hold columns 0, 3, 4 and 5 of the current table 13 row.
        ' vRes2, vRes3 and vRes7 receive whichever three of those are not the matched table 20
        ' value, kept in column order.
        Dim vRes1, vRes2, vRes3, vRes4, vRes5, vRes6, vRes7 As Integer
        Dim vPart1, vPart2, vPart3, vPart4, vPart5, vPart6, vPart7 As Integer
        Dim vPart8, vPart9, vPart10, vPart11, vPart12, vPart13, vPart14 As Integer
        Dim vPart15, vPart16, vPart17, vPart18, vPart19, vPart20, vPart21 As Integer
        Dim vPart22, vPart23, vPart24, vPart25, vPart26, vPart28 As Integer
        Dim vPart31, vPart32, vPart33, vPart34, vPart35 As Integer
        Dim vPart91, vPart92, vPart93 As Integer
        Dim vComb1, vComb2, vComb3, vComb4, vComb5 As Integer
        ' vZnach is a one-shot flag reused by every match cascade below. It is reset to 0 before
        ' each cascade and set to 1 by the first branch that matches, so later branches are
        ' skipped even if duplicate values would also match.
        Dim vZnach As Integer
        ' The two passes are separate If blocks rather than an ElseIf, but since n cannot equal
        ' both 1 and 2, at most one of them runs.
        If n = 2 Then
            ' Outer loop over the first vNumPozicIgrok20 rows of vPozicIgrok20; a count of 0 skips
            ' the pass entirely and the sub returns with nothing changed.
            For vComb1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' vPart1 (column 0) is kept until the very end: the final check rejects a chain
                ' whose two last leftover values equal it. Column 1 (vPart2) is the value that
                ' must appear in a table 13 row.
                vPart1 = myGlobalData.vPozicIgrok20(vComb1, 0)
                vPart2 = myGlobalData.vPozicIgrok20(vComb1, 1)
                vPart5 = myGlobalData.vPozicIgrok20(vComb1, 3)
                vPart6 = myGlobalData.vPozicIgrok20(vComb1, 4)
                vPart7 = myGlobalData.vPozicIgrok20(vComb1, 5)

                ' A table 20 row is expanded only when fPosRoundPos accepts its columns 0 and 1
                ' together and fAdvantage_loss returns False for column 0.
                If _
                    (myGlobalData.f2.fPosRoundPos(vPart1, vPart2)) And _
                    (Not myGlobalData.f2.fAdvantage_loss(vPart1)) Then
                    ' Second level: look for table 13 rows that contain the table 20 column 1
                    ' value in any of columns 0, 3, 4 or 5.
                    For vComb2 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        vRes1 = myGlobalData.vPozicIgrok13(vComb2, 0)
                        vRes4 = myGlobalData.vPozicIgrok13(vComb2, 3)
                        vRes5 = myGlobalData.vPozicIgrok13(vComb2, 4)
                        vRes6 = myGlobalData.vPozicIgrok13(vComb2, 5)
                        ' Rows that lack vPart2 in all four columns jump to m211. That label sits
                        ' just before Next, so the jump works as a continue for this loop.
                        Select Case vPart2
                            Case vRes1, vRes4, vRes5, vRes6
                                'Ok
                            Case Else
                                GoTo m211
                        End Select
                        ' Columns 0, 3, 4 and 5 are copied again into vPart3, vPart4, vPart9 and
                        ' vPart10 so they survive for the exclusion test in the innermost loop.
                        ' Columns 8 and 9 form the pair vPart91/vPart92, which a table 12 row may
                        ' not repeat.
                        vPart3 = myGlobalData.vPozicIgrok13(vComb2, 0)
                        vPart4 = myGlobalData.vPozicIgrok13(vComb2, 3)
                        vPart9 = myGlobalData.vPozicIgrok13(vComb2, 4)
                        vPart10 = myGlobalData.vPozicIgrok13(vComb2, 5)
                        vPart91 = myGlobalData.vPozicIgrok13(vComb2, 8)
                        vPart92 = myGlobalData.vPozicIgrok13(vComb2, 9)

                        ' Both the column 8 and the column 9 value must make fAdvantage_loss
                        ' return False before the row is split.
                        If (Not myGlobalData.f2.fAdvantage_loss(vPart91)) And _
                            (Not myGlobalData.f2.fAdvantage_loss(vPart92)) Then
                            'Sost1_=============================
                            vZnach = 0

                            ' Split the four columns into the one equal to vPart2 and the three
                            ' others, kept in column order. Example: columns 0, 3, 4, 5 holding
                            ' 10, 20, 30, 40 with vPart2 = 30 give vRes2 = 10, vRes3 = 20, vRes7 =
                            ' 40. If vPart2 appears in two columns, the earliest is treated as the
                            ' match and the other copy stays among the three.
                            If vZnach = 0 Then
                                If vPart2 = vRes1 Then
                                    vRes2 = vRes4
                                    vRes3 = vRes5
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes4 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes5
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes5 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes4
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes6 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes4
                                    vRes7 = vRes5
                                    vZnach = 1
                                End If
                            End If
                            ' The Select Case above already required vPart2 to equal one of the
                            ' four columns, so one branch has set vZnach to 1 by this point.
                            If vZnach = 1 Then
                                ' Ok
                            Else
                                GoTo m211
                            End If
                            '====================================
                            For vComb3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                ' Third level: keep table 24 rows whose column 0 is one of the
                                ' three leftover table 13 values; all other rows continue via
                                ' m212.
                                vPart8 = myGlobalData.vPozicIgrok24(vComb3, 0)
                                Select Case vPart8
                                    Case vRes2, vRes3, vRes7
                                        'Ok
                                    Case Else
                                        GoTo m212
                                End Select
                                ' Columns 1, 4 and 5 (vPart14 to vPart16) are each tested against
                                ' column 2 (vPart17). Columns 2 and 3 form the pair
                                ' vPart17/vPart18, which the innermost table 24 row must not
                                ' repeat. Column 0 becomes the candidate result vPart22, and
                                ' column 6 (vPart23) is checked in "+" mode.
                                vPart14 = myGlobalData.vPozicIgrok24(vComb3, 1)
                                vPart15 = myGlobalData.vPozicIgrok24(vComb3, 4)
                                vPart16 = myGlobalData.vPozicIgrok24(vComb3, 5)
                                vPart17 = myGlobalData.vPozicIgrok24(vComb3, 2)
                                vPart18 = myGlobalData.vPozicIgrok24(vComb3, 3)
                                vPart22 = myGlobalData.vPozicIgrok24(vComb3, 0)
                                vPart23 = myGlobalData.vPozicIgrok24(vComb3, 6)

                                ' All three fNotToLoseAdvantage calls must return True with the
                                ' fixed extra arguments -1 and 0. With Igrok = "0", column 6 is
                                ' ignored; with Igrok = "+", the row passes only when column 6 is
                                ' 0. Any other Igrok value rejects every row at this level.
                                If (myGlobalData.f2.fNotToLoseAdvantage(vPart14, vPart17, -1, 0)) And _
                                    (myGlobalData.f2.fNotToLoseAdvantage(vPart15, vPart17, -1, 0)) And _
                                    (myGlobalData.f2.fNotToLoseAdvantage(vPart16, vPart17, -1, 0)) And _
                                    ((myGlobalData.Igrok = "0") Or _
                                    ((myGlobalData.Igrok = "+") And (vPart23 = 0))) Then
                                    ' Same cascade on three values: the matched vPart8 is dropped
                                    ' and the other two leftovers go to vPart11 and vPart12 in
                                    ' order. Example: vRes2, vRes3, vRes7 = 10, 20, 40 with vPart8
                                    ' = 20 give vPart11 = 10 and vPart12 = 40.
                                    vZnach = 0

                                    If vZnach = 0 Then
                                        If vPart8 = vRes2 Then
                                            vPart11 = vRes3
                                            vPart12 = vRes7
                                            vZnach = 1
                                        End If
                                    End If
                                    If vZnach = 0 Then
                                        If vPart8 = vRes3 Then
                                            vPart11 = vRes2
                                            vPart12 = vRes7
                                            vZnach = 1
                                        End If
                                    End If
                                    If vZnach = 0 Then
                                        If vPart8 = vRes7 Then
                                            vPart11 = vRes2
                                            vPart12 = vRes3
                                            vZnach = 1
                                        End If
                                    End If
                                    ' The search goes deeper only when both remaining leftovers
                                    ' make fAdvantage_loss return False.
                                    If vZnach = 1 Then
                                        'Ok-------------------------------
                                        If (Not myGlobalData.f2.fAdvantage_loss(vPart11)) And _
                                            (Not myGlobalData.f2.fAdvantage_loss(vPart12)) Then
                                            ' Fourth level: table 12 rows whose column 0 equals
                                            ' the candidate vPart22. vPart8 is overwritten here,
                                            ' which does not disturb the third level: its cascade
                                            ' has already finished, and the next table 24
                                            ' iteration reloads vPart8.
                                            For vComb4 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                vPart8 = myGlobalData.vPozicIgrok12(vComb4, 0)
                                                Select Case vPart8
                                                    Case vPart22
                                                        'OK
                                                    Case Else
                                                        GoTo m213
                                                End Select
                                                vPart93 = myGlobalData.vPozicIgrok12(vComb4, 0)
                                                ' Columns 1, 2 and 3 (vPart13, vPart19, vPart20) are
                                                ' the keys the innermost loop looks for. Columns 4
                                                ' and 5 (vPart21, vPart24) form a pair that is
                                                ' tested next.
                                                vPart13 = myGlobalData.vPozicIgrok12(vComb4, 1)
                                                vPart19 = myGlobalData.vPozicIgrok12(vComb4, 2)
                                                vPart20 = myGlobalData.vPozicIgrok12(vComb4, 3)
                                                vPart21 = myGlobalData.vPozicIgrok12(vComb4, 4)
                                                vPart24 = myGlobalData.vPozicIgrok12(vComb4, 5)
                                                ' Skip the row when its column 4/5 pair is the same
                                                ' unordered pair as table 13 columns 8/9. Example:
                                                ' 7, 9 against 9, 7 is rejected; 7, 9 against 7, 8
                                                ' is not.
                                                If ((vPart21 = vPart91) And (vPart24 = vPart92)) Or _
                                                    ((vPart24 = vPart91) And (vPart21 = vPart92)) Then
                                                    GoTo m213
                                                Else
                                                End If
                                                ' Both values of the column 4/5 pair must make
                                                ' fAdvantage_loss return False.
                                                If (Not myGlobalData.f2.fAdvantage_loss(vPart21)) And _
                                                    (Not myGlobalData.f2.fAdvantage_loss(vPart24)) Then
                                                    ' Fifth level: scan vPozicIgrok24 again from its
                                                    ' first row, for rows whose column 0 is one of the
                                                    ' three table 12 keys. This scan also reaches the
                                                    ' row chosen at the third level, but the pair test
                                                    ' below always rejects that row, because its columns
                                                    ' 2 and 3 equal vPart17 and vPart18.
                                                    For vComb5 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                        vPart8 = myGlobalData.vPozicIgrok24(vComb5, 0)
                                                        Select Case vPart8
                                                            Case vPart13, vPart19, vPart20
                                                                'OK
                                                            Case Else
                                                                GoTo m214
                                                        End Select
                                                        vPart31 = myGlobalData.vPozicIgrok24(vComb5, 1)
                                                        vPart32 = myGlobalData.vPozicIgrok24(vComb5, 4)
                                                        vPart33 = myGlobalData.vPozicIgrok24(vComb5, 5)
                                                        vPart34 = myGlobalData.vPozicIgrok24(vComb5, 2)
                                                        vPart35 = myGlobalData.vPozicIgrok24(vComb5, 3)
                                                        ' vPart25 (column 0) must differ from all six values
                                                        ' taken from the table 13 row (columns 0, 3, 4, 5, 8
                                                        ' and 9). Columns 1, 4 and 5 must each make
                                                        ' fAdvantage_loss return False.
                                                        vPart25 = myGlobalData.vPozicIgrok24(vComb5, 0)
                                                        ' Reject rows whose column 2/3 pair matches the
                                                        ' third-level pair vPart17/vPart18 in either order.
                                                        If (((vPart34 = vPart17) And (vPart35 = vPart18)) Or _
                                                            ((vPart35 = vPart17) And (vPart34 = vPart18))) Then
                                                            GoTo m214
                                                        Else
                                                        End If
                                                        'Ne imeet preimushch
                                                        If (Not (vPart91 = vPart25)) And (Not (vPart92 = vPart25)) And _
                                                            (Not (vPart3 = vPart25)) And (Not (vPart4 = vPart25)) And _
                                                            (Not (vPart9 = vPart25)) And (Not (vPart10 = vPart25)) And _
                                                            (Not myGlobalData.f2.fAdvantage_loss(vPart31)) And _
                                                            (Not myGlobalData.f2.fAdvantage_loss(vPart32)) And _
                                                            (Not myGlobalData.f2.fAdvantage_loss(vPart33)) Then
                                                            ' Drop whichever of vPart13, vPart19, vPart20 equals
                                                            ' vPart8 and keep the other two in vPart26 and
                                                            ' vPart28. Example: keys 5, 6, 7 with vPart8 = 5
                                                            ' give vPart26 = 6 and vPart28 = 7. The Select Case
                                                            ' at the top of this loop guarantees that one branch
                                                            ' matches.
                                                            vZnach = 0
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart13 Then
                                                                    vPart26 = vPart19
                                                                    vPart28 = vPart20
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart19 Then
                                                                    vPart26 = vPart13
                                                                    vPart28 = vPart20
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart20 Then
                                                                    vPart26 = vPart13
                                                                    vPart28 = vPart19
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 1 Then
                                                                ' Final test: neither leftover may equal the table
                                                                ' 20 column 0 value vPart1, and both must make
                                                                ' fAdvantage_loss return False.
                                                                If (Not (vPart26 = vPart1)) And (Not (vPart28 = vPart1)) And _
                                                                    (Not myGlobalData.f2.fAdvantage_loss(vPart26)) And _
                                                                    (Not myGlobalData.f2.fAdvantage_loss(vPart28)) Then
                                                                    ' The stored result is the third-level table 24
                                                                    ' column 0 value, not any value from the innermost
                                                                    ' row.
                                                                    myGlobalData.vPozicIgrok = vPart22

                                                                    ' vFlag3, which is not declared in this method, is
                                                                    ' set to 1 as the success signal. Exit Sub leaves
                                                                    ' all five loops at once, so only the first passing
                                                                    ' chain is used.
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                Else

                                                                End If
                                                            Else

                                                            End If
                                                        Else

                                                        End If
' Continue point for the fifth loop: rows rejected by any test above land here and move on to the
' next table 24 row.
m214:
                                                    Next
                                                Else

                                                End If
' Continue point for the table 12 loop; rows with the wrong key or a repeated pair jump here.
m213:
                                            Next
                                        Else

                                        End If
                                    Else

                                    End If
                                Else

                                End If
' Continue point for the third-level table 24 loop.
m212:
                            Next
                        Else

                        End If
' Continue point for the table 13 loop; its Next moves on to the next table 13 row for the same
' table 20 row.
m211:
                    Next
                Else

                End If

            Next
        Else

        End If
        ' This pass mirrors the n = 2 pass step for step, but uses the vPozicProtivnik tables and
        ' different tests. Every single-value fAdvantage_loss check becomes fAdvantage_prize_4Z,
        ' and every fNotToLoseAdvantage call becomes a negated fAdvantage_prize call.
        If n = 1 Then
            ' Loop over vPozicProtivnik20. As in the first pass, column 0 becomes vPart1 and
            ' column 1 is the value looked for in table 13.
            For vComb1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                vPart1 = myGlobalData.vPozicProtivnik20(vComb1, 0)
                vPart2 = myGlobalData.vPozicProtivnik20(vComb1, 1)
                vPart5 = myGlobalData.vPozicProtivnik20(vComb1, 3)
                vPart6 = myGlobalData.vPozicProtivnik20(vComb1, 4)
                vPart7 = myGlobalData.vPozicProtivnik20(vComb1, 5)

                ' Expand the row only when fPosRoundPos accepts columns 0 and 1 and
                ' fAdvantage_prize_4Z returns False for column 0.
                If _
                    (myGlobalData.f2.fPosRoundPos(vPart1, vPart2)) And _
                    (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart1)) Then
                    ' Keep table 13 rows that contain vPart2 in column 0, 3, 4 or 5; misses
                    ' continue at m251.
                    For vComb2 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        vRes1 = myGlobalData.vPozicProtivnik13(vComb2, 0)
                        vRes4 = myGlobalData.vPozicProtivnik13(vComb2, 3)
                        vRes5 = myGlobalData.vPozicProtivnik13(vComb2, 4)
                        vRes6 = myGlobalData.vPozicProtivnik13(vComb2, 5)
                        Select Case vPart2
                            Case vRes1, vRes4, vRes5, vRes6
                                'Ok
                            Case Else
                                GoTo m251
                        End Select
                        ' Kept for the innermost exclusion test, exactly as in the n = 2 pass.
                        ' Columns 8 and 9 must both make fAdvantage_prize_4Z return False.
                        vPart3 = myGlobalData.vPozicProtivnik13(vComb2, 0)
                        vPart4 = myGlobalData.vPozicProtivnik13(vComb2, 3)
                        vPart9 = myGlobalData.vPozicProtivnik13(vComb2, 4)
                        vPart10 = myGlobalData.vPozicProtivnik13(vComb2, 5)
                        vPart91 = myGlobalData.vPozicProtivnik13(vComb2, 8)
                        vPart92 = myGlobalData.vPozicProtivnik13(vComb2, 9)

                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart91)) And _
                            (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart92)) Then
                            'Sost1_=============================
                            vZnach = 0

                            ' Same four-way split as the first pass: the matched column is dropped
                            ' and the other three land in vRes2, vRes3 and vRes7 in column order,
                            ' with the earliest column winning on duplicates.
                            If vZnach = 0 Then
                                If vPart2 = vRes1 Then
                                    vRes2 = vRes4
                                    vRes3 = vRes5
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes4 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes5
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes5 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes4
                                    vRes7 = vRes6
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 0 Then
                                If vPart2 = vRes6 Then
                                    vRes2 = vRes1
                                    vRes3 = vRes4
                                    vRes7 = vRes5
                                    vZnach = 1
                                End If
                            End If
                            If vZnach = 1 Then
                                ' Ok
                            Else
                                GoTo m251
                            End If
                            '====================================
                            For vComb3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                ' Third level of this pass: keep vPozicProtivnik24 rows whose
                                ' column 0 is one of the three leftovers.
                                vPart8 = myGlobalData.vPozicProtivnik24(vComb3, 0)
                                Select Case vPart8
                                    Case vRes2, vRes3, vRes7
                                        'Ok
                                    Case Else
                                        GoTo m252
                                End Select
                                vPart14 = myGlobalData.vPozicProtivnik24(vComb3, 1)
                                vPart15 = myGlobalData.vPozicProtivnik24(vComb3, 4)
                                vPart16 = myGlobalData.vPozicProtivnik24(vComb3, 5)
                                vPart17 = myGlobalData.vPozicProtivnik24(vComb3, 2)
                                vPart18 = myGlobalData.vPozicProtivnik24(vComb3, 3)
                                vPart22 = myGlobalData.vPozicProtivnik24(vComb3, 0)
                                vPart23 = myGlobalData.vPozicProtivnik24(vComb3, 6)
                                ' Each of columns 1, 4 and 5 must make fAdvantage_prize return
                                ' False against column 2. Not binds tighter than And, so each Not
                                ' applies only to its own call. The mode check uses Protivnik
                                ' instead of Igrok, with the same "0" and "+" rules on column 6.
                                If Not (myGlobalData.f2.fAdvantage_prize(vPart14, vPart17, -1, 0)) And _
                                    Not (myGlobalData.f2.fAdvantage_prize(vPart15, vPart17, -1, 0)) And _
                                    Not (myGlobalData.f2.fAdvantage_prize(vPart16, vPart17, -1, 0)) And _
                                    ((myGlobalData.Protivnik = "0") Or _
                                    ((myGlobalData.Protivnik = "+") And (vPart23 = 0))) Then
                                    ' The two leftovers go to vPart11 and vPart12 as in the first
                                    ' pass, and both must make fAdvantage_prize_4Z return False.
                                    vZnach = 0

                                    If vZnach = 0 Then
                                        If vPart8 = vRes2 Then
                                            vPart11 = vRes3
                                            vPart12 = vRes7
                                            vZnach = 1
                                        End If
                                    End If
                                    If vZnach = 0 Then
                                        If vPart8 = vRes3 Then
                                            vPart11 = vRes2
                                            vPart12 = vRes7
                                            vZnach = 1
                                        End If
                                    End If
                                    If vZnach = 0 Then
                                        If vPart8 = vRes7 Then
                                            vPart11 = vRes2
                                            vPart12 = vRes3
                                            vZnach = 1
                                        End If
                                    End If
                                    If vZnach = 1 Then
                                        'Ok-------------------------------
                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart11)) And _
                                            (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart12)) Then
                                            ' Keep table 12 rows whose column 0 is the candidate
                                            ' vPart22. A row whose column 4/5 pair repeats table
                                            ' 13 columns 8/9 in either order is skipped.
                                            For vComb4 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                vPart8 = myGlobalData.vPozicProtivnik12(vComb4, 0)
                                                Select Case vPart8
                                                    Case vPart22
                                                        'OK
                                                    Case Else
                                                        GoTo m253
                                                End Select
                                                vPart93 = myGlobalData.vPozicProtivnik12(vComb4, 0)
                                                vPart13 = myGlobalData.vPozicProtivnik12(vComb4, 1)
                                                vPart19 = myGlobalData.vPozicProtivnik12(vComb4, 2)
                                                vPart20 = myGlobalData.vPozicProtivnik12(vComb4, 3)
                                                vPart21 = myGlobalData.vPozicProtivnik12(vComb4, 4)
                                                vPart24 = myGlobalData.vPozicProtivnik12(vComb4, 5)
                                                If ((vPart21 = vPart91) And (vPart24 = vPart92)) Or _
                                                    ((vPart24 = vPart91) And (vPart21 = vPart92)) Then
                                                    GoTo m253
                                                Else
                                                End If
                                                If (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart21)) And _
                                                    (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart24)) Then
                                                    ' Second scan of vPozicProtivnik24 for rows keyed by
                                                    ' vPart13, vPart19 or vPart20. The same column 2/3
                                                    ' pair test against vPart17/vPart18 applies, and it
                                                    ' always excludes the third-level row itself.
                                                    For vComb5 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                        vPart8 = myGlobalData.vPozicProtivnik24(vComb5, 0)
                                                        Select Case vPart8
                                                            Case vPart13, vPart19, vPart20
                                                                'OK
                                                            Case Else
                                                                GoTo m254
                                                        End Select
                                                        vPart31 = myGlobalData.vPozicProtivnik24(vComb5, 1)
                                                        vPart32 = myGlobalData.vPozicProtivnik24(vComb5, 4)
                                                        vPart33 = myGlobalData.vPozicProtivnik24(vComb5, 5)
                                                        vPart34 = myGlobalData.vPozicProtivnik24(vComb5, 2)
                                                        vPart35 = myGlobalData.vPozicProtivnik24(vComb5, 3)
                                                        vPart25 = myGlobalData.vPozicProtivnik24(vComb5, 0)
                                                        If (((vPart34 = vPart17) And (vPart35 = vPart18)) Or _
                                                            ((vPart35 = vPart17) And (vPart34 = vPart18))) Then
                                                            GoTo m254
                                                        Else
                                                        End If
                                                        ' Column 0 must differ from the six table 13 values,
                                                        ' and columns 1, 4 and 5 must each make
                                                        ' fAdvantage_prize_4Z return False.
                                                        If (Not (vPart91 = vPart25)) And (Not (vPart92 = vPart25)) And _
                                                            (Not (vPart3 = vPart25)) And (Not (vPart4 = vPart25)) And _
                                                            (Not (vPart9 = vPart25)) And (Not (vPart10 = vPart25)) And _
                                                            (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart31)) And _
                                                            (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart32)) And _
                                                            (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart33)) Then
                                                            ' The two keys that vPart8 did not match go to
                                                            ' vPart26 and vPart28. Both must differ from vPart1
                                                            ' and make fAdvantage_prize_4Z return False.
                                                            vZnach = 0
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart13 Then
                                                                    vPart26 = vPart19
                                                                    vPart28 = vPart20
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart19 Then
                                                                    vPart26 = vPart13
                                                                    vPart28 = vPart20
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 0 Then
                                                                If vPart8 = vPart20 Then
                                                                    vPart26 = vPart13
                                                                    vPart28 = vPart19
                                                                    vZnach = 1
                                                                End If
                                                            End If
                                                            If vZnach = 1 Then
                                                                If (Not (vPart26 = vPart1)) And (Not (vPart28 = vPart1)) And _
                                                                    (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart26)) And _
                                                                    (Not myGlobalData.f2.fAdvantage_prize_4Z(vPart28)) Then
                                                                    ' This pass also stores its result in
                                                                    ' myGlobalData.vPozicIgrok, the same field the n = 2
                                                                    ' pass writes, then sets vFlag3 and returns at once.
                                                                    myGlobalData.vPozicIgrok = vPart22

                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                Else

                                                                End If
                                                            Else

                                                            End If
                                                        Else

                                                        End If
' Continue points, innermost first: m254, m253, m252 and m251 play the same roles as m214 to m211
' in the first pass.
m254:
                                                    Next
                                                Else

                                                End If
m253:
                                            Next
                                        Else

                                        End If
                                    Else

                                    End If
                                Else

                                End If
m252:
                            Next
                        Else

                        End If
' After the last vPozicProtivnik20 row, control falls through to End Sub with vPozicIgrok and
' vFlag3 unchanged.
m251:
                    Next
                Else

                End If

            Next
        Else

        End If
    End Sub
End Class

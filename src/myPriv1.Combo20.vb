' Searches for one value to store in vPozicIgrok by joining rows of several two-dimensional tables
' through the values they share. Each row of the 20 table is paired with each row of the 24 table,
' then with a second 24 row, a 15 row and a 13 row, and each join needs a value of one row to
' reappear in the next. Select Case lists find which value is shared, and the values left over
' become the keys for the next join, so each level narrows the candidates. At several levels the
' f2 methods called here must also return the required Boolean for the values involved. The
' argument n picks the table set: 2 uses the vPozicIgrok tables, the f2 loss checks and Igrok, and
' 1 uses the vPozicProtivnik tables, the f2 prize checks and Protivnik. The first combination that
' passes every test writes vFriend20x to vPozicIgrok, sets vFlag3 to 1 and returns; otherwise
' neither is touched.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' Only n = 2 or n = 1 does any work, and any other value returns without changing anything.
    ''' Both branches share the same locals and the same nesting of 20 row, 24 row, second 24 row,
    ''' 15 row and 13 row. In the worst case the work therefore grows with the product of the five
    ''' row counts, cut down only by the filters at each level.
    ''' </summary>
    Private Sub fCombo20(ByVal n As Integer)
        ' vFlag1, vFlag2, vFlag4, vFlag5, vFlag6, vFlag_friend, vi1 and vi4 are match markers.
        ' Each is reset to 0 just before its test and set to 1 by the first Case that matches. The
        ' If blocks that follow on the same marker are then skipped, so the first match in test
        ' order wins.
        Dim vFlag1 As Integer
        Dim vFlag2 As Integer
        Dim vFlag4 As Integer
        Dim vFlag5 As Integer
        Dim vFlag6 As Integer
        Dim vFlag_friend As Integer
        Dim vi1 As Integer
        Dim vi4 As Integer
        ' Values from the current 20 row: columns 0 and 1 form a pair that is later looked up in
        ' the 13 row's group, and columns 3, 4 and 5 form a group of three that is matched against
        ' the 24 pairs.
        Dim vPos20xy As Integer
        Dim vPos20xz As Integer
        Dim vPos20yz32 As Integer
        Dim vPos20yz42 As Integer
        Dim vPos20z52 As Integer
        ' From the outer 24 row: columns 0, 1, 4 and 5 are the four values passed to the first f2
        ' check, and columns 2 and 3 are the pair matched against the 20 row's group. Column 6
        ' goes to vFlag_prize2xx.
        Dim vPrize20xx As Integer
        Dim vPrize20xz As Integer
        Dim vPrize20xz74 As Integer
        Dim vPrize20x75 As Integer
        Dim vPrize24xy As Integer
        Dim vPrize24xz As Integer
        Dim vFlag_prize2xx As Integer
        ' Set by the vFlag1 test: vPrize24xy1 holds the outer pair value found in the 20 row's
        ' group, and vPrize24xz1 holds the other value of that pair.
        Dim vPrize24xy1 As Integer
        Dim vPrize24xz1 As Integer
        ' Set by the vFlag2 test: the two values of the 20 row's group that remain after the one
        ' shared with the outer 24 pair is removed.
        Dim vFriend20x1 As Integer
        Dim vFriend20y1 As Integer
        ' The same column layout as the outer 24 values, but read from the inner 24 row indexed by
        ' vk.
        Dim vPrize24x1 As Integer
        Dim vPrize24x As Integer
        Dim vPrize24x74 As Integer
        Dim vPrize24x75 As Integer
        Dim vPrize20xy13 As Integer
        Dim vPrize20xz13 As Integer
        Dim vFriend20x11 As Integer
        ' Columns 3, 1, 2, 6 and 7 of an accepted 15 row, in that order of declaration.
        Dim vFriend15 As Integer
        Dim vFriend15x As Integer
        Dim vFriend15xx As Integer
        Dim vFriend15xxx As Integer
        Dim vFriend15xxxx As Integer
        Dim vFriend20 As Integer
        ' Columns 0, 3, 4 and 5 of a 13 row form the group of four in which one value of the 20
        ' pair must appear. Columns 8 and 9 go to vFriend13x and vFriend13xx for the final check,
        ' and column 10 goes to vFlag_prize2x.
        Dim vPos13_A0 As Integer
        Dim vPos13_A1 As Integer
        Dim vPos13_A2 As Integer
        Dim vPos13_A3 As Integer
        Dim vFriend13x As Integer
        Dim vFriend13xx As Integer
        Dim vFlag_prize2x As Integer
        ' vFriend20x is the 20 pair value found in the 13 group and becomes the method's result.
        ' vFriend20xy, vFriend20xz and vFriend20xzx are the other three values of that group, kept
        ' in column order.
        Dim vFriend20x As Integer
        Dim vFriend20xy As Integer
        Dim vFriend20xz As Integer
        Dim vFriend20xzx As Integer
        Dim vFriend20xyz As Integer
        ' The two group values left after the value shared with the 15 row is also removed.
        ' vPrize20xyz is the outer 24 value found among them, and viFriend20x12 is the other of
        ' the two. vPos20x2 is the 20 pair value that was not chosen.
        Dim vFriend20xy1 As Integer
        Dim vFriend20xz1 As Integer
        Dim vPrize20xyz As Integer
        Dim vPos20x2 As Integer
        Dim viFriend20x12 As Integer
        ' Loop indices: vi runs over 20 rows, vj and vk over 24 rows, vl over 15 rows and vm over
        ' 13 rows. Like every local declared with Dim in a procedure, they start at 0 on each
        ' call.
        Dim vi As Integer
        Dim vj As Integer
        Dim vk As Integer
        Dim vl As Integer
        Dim vm As Integer
        ' Loop bounds come from the vNumPozicIgrok counts, not from the array sizes, so only the
        ' first count rows of each table take part. A count of 0 makes its loop run no times, and
        ' the branch then ends without a result.
        If n = 2 Then
            For vi = 0 To vNumPozicIgrok20 - 1
                ' Each pass reloads these five values. Leftovers such as vFriend20x1 may still
                ' hold values from an earlier pass, but they are read only after their own marker
                ' has been set to 1 in the current pass.
                vPos20xy = vPozicIgrok20(vi, 0)
                vPos20xz = vPozicIgrok20(vi, 1)
                vPos20yz32 = vPozicIgrok20(vi, 3)
                vPos20yz42 = vPozicIgrok20(vi, 4)
                vPos20z52 = vPozicIgrok20(vi, 5)
                ' Every outer 24 row is tried against the current 20 row, so a 24 row can be
                ' paired with many 20 rows.
                For vj = 0 To vNumPozicIgrok24 - 1
                    vPrize20xx = vPozicIgrok24(vj, 0)
                    vPrize20xz = vPozicIgrok24(vj, 1)
                    vPrize20xz74 = vPozicIgrok24(vj, 4)
                    vPrize20x75 = vPozicIgrok24(vj, 5)
                    vPrize24xy = vPozicIgrok24(vj, 2)
                    vPrize24xz = vPozicIgrok24(vj, 3)
                    ' This column is consulted only in the last test, and only when Igrok is "+".
                    vFlag_prize2xx = vPozicIgrok24(vj, 6)
                    '*** friend pair 20xy execute here
                    vFlag1 = 0
                    ' Finds which value of the outer pair occurs among the 20 row's columns 3 to
                    ' 5, trying column 2 first. Example: with the group 7, 9, 11 and the pair 12,
                    ' 9, the value 12 fails and 9 matches on the second test. That gives
                    ' vPrize24xy1 = 9 and vPrize24xz1 = 12, and the 12 is carried forward to the
                    ' vFlag4 test.
                    If vFlag1 = 0 Then
                        Select Case vPrize24xy
                            Case vPos20yz32, vPos20yz42, vPos20z52
                                vFlag1 = 1
                                vPrize24xy1 = vPrize24xy
                                vPrize24xz1 = vPrize24xz
                        End Select
                    End If
                    If vFlag1 = 0 Then
                        Select Case vPrize24xz
                            Case vPos20yz32, vPos20yz42, vPos20z52
                                vFlag1 = 1
                                vPrize24xy1 = vPrize24xz
                                vPrize24xz1 = vPrize24xy
                        End Select
                    End If
                    '*** friends cards on positions 20x
                    vFlag2 = 0
                    ' Tests the same overlap from the 20 side and drops the shared value from the
                    ' group, trying columns 3, 4 and 5 in order. In the example, column 4 (9)
                    ' matches, leaving vFriend20x1 = 7 and vFriend20y1 = 11. If the pair shares
                    ' two values with the group, only the first one in column order is dropped.
                    If vFlag2 = 0 Then
                        Select Case vPos20yz32
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz42
                                vFriend20y1 = vPos20z52
                        End Select
                    End If
                    If vFlag2 = 0 Then
                        Select Case vPos20yz42
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz32
                                vFriend20y1 = vPos20z52
                        End Select
                    End If
                    If vFlag2 = 0 Then
                        Select Case vPos20z52
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz32
                                vFriend20y1 = vPos20yz42
                        End Select
                    End If
                    ' Both overlaps must exist. The four values in columns 0, 1, 4 and 5 of the
                    ' outer row must then each get False from fAdvantage_loss. Visual Basic's And
                    ' does not short-circuit, so all four calls run even after one returns True.
                    If vFlag1 = 1 And vFlag2 = 1 Then
                        '*** opponents prize cards should not have advantage and prize and friends cards should not have advantage in 13th circulation (1st card for opponents)
                        If f2.fAdvantage_loss(vPrize20xx) = False And _
                            f2.fAdvantage_loss(vPrize20xz) = False And _
                            f2.fAdvantage_loss(vPrize20xz74) = False And _
                            f2.fAdvantage_loss(vPrize20x75) = False Then
                            ' A second pass over the same 24 table. The row whose column 0 equals
                            ' the outer row's column 0 is skipped, and so is the outer row vj
                            ' itself.
                            For vk = 0 To vNumPozicIgrok24 - 1
                                vPrize24x1 = vPozicIgrok24(vk, 0)
                                vPrize24x = vPozicIgrok24(vk, 1)
                                vPrize24x74 = vPozicIgrok24(vk, 4)
                                vPrize24x75 = vPozicIgrok24(vk, 5)
                                vPrize20xy13 = vPozicIgrok24(vk, 2)
                                vPrize20xz13 = vPozicIgrok24(vk, 3)
                                '*** friend prize card different from that tested
                                If vPrize20xx <> vPrize24x1 Then
                                    '*** friend prize low card on position 20y
                                    vFlag6 = 0
                                    ' Removes the left-over 20 value that appears in the inner
                                    ' pair, checking vFriend20x1 first, and keeps the other one in
                                    ' vFriend20x11. Continuing the example with an inner pair of
                                    ' 11 and 12: 7 fails, 11 matches, so vFriend20x11 = 7.
                                    If vFlag6 = 0 Then
                                        Select Case vFriend20x1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag6 = 1
                                                vFriend20x11 = vFriend20y1
                                        End Select
                                    End If
                                    If vFlag6 = 0 Then
                                        Select Case vFriend20y1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag6 = 1
                                                vFriend20x11 = vFriend20x1
                                        End Select
                                    End If
                                    '*** friend cards on position 4Z - 20z
                                    vFlag4 = 0
                                    ' The outer pair's unmatched value must also be in the inner
                                    ' pair. In the example, vPrize24xz1 = 12 is present, so vFlag4
                                    ' = 1. Together with vFlag6, this means the inner pair holds
                                    ' one left-over 20 value and that outer value.
                                    If vFlag4 = 0 Then '*** prize low card on position 20z
                                        Select Case vPrize24xz1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag4 = 1
                                        End Select
                                    End If
                                    ' Each inner row value from columns 0, 1, 4 and 5 goes to
                                    ' fNotToLoseAdvantage together with the inner pair's first
                                    ' value and the fixed arguments -1 and 2. All four calls must
                                    ' return True.
                                    If vFlag6 = 1 And vFlag4 = 1 Then
                                        '*** correct result with prize card on position 20z was not found on 16th circulation
                                        If f2.fNotToLoseAdvantage(vPrize24x1, vPrize20xy13, -1, 2) = True And _
                                            f2.fNotToLoseAdvantage(vPrize24x, vPrize20xy13, -1, 2) = True And _
                                            f2.fNotToLoseAdvantage(vPrize24x74, vPrize20xy13, -1, 2) = True And _
                                            f2.fNotToLoseAdvantage(vPrize24x75, vPrize20xy13, -1, 2) = True Then
                                            '*** looking for opponent 20xy pair execute
                                            For vl = 0 To vNumPozicIgrok15 - 1
                                                ' vPos1_1 is not a local of this method, so every 15
                                                ' row scanned here writes its column 0 into it, and
                                                ' the last value read stays there after the method
                                                ' returns. A 15 row is accepted only when that
                                                ' column equals column 0 or 1 of the inner 24 row.
                                                vPos1_1 = vPozicIgrok15(vl, 0)
                                                Select Case vPos1_1
                                                    Case vPrize24x1, vPrize24x
                                                        vFriend15 = vPozicIgrok15(vl, 3)
                                                        vFriend15x = vPozicIgrok15(vl, 1)
                                                        vFriend15xx = vPozicIgrok15(vl, 2)
                                                        vFriend15xxx = vPozicIgrok15(vl, 6)
                                                        vFriend15xxxx = vPozicIgrok15(vl, 7)
                                                        vFriend20 = vPozicIgrok15(vl, 0)
                                                        '*** friend pair 15y must be on position 20x
                                                        vFlag_friend = 0
                                                        ' Column 3 of the 15 row must equal the 20 value
                                                        ' still in vFriend20x11. This ties the 15 row back
                                                        ' to the 20 row's group of three.
                                                        If vFlag_friend = 0 Then
                                                            Select Case vFriend15
                                                                Case vFriend20x11
                                                                    vFlag_friend = 1
                                                            End Select
                                                        End If
                                                        ' Columns 1, 2, 6 and 7 of the 15 row each go to
                                                        ' fNotToLoseAdvantage with -1, -1 and 2. All four
                                                        ' must return True before the 13 table is scanned.
                                                        If vFlag_friend = 1 Then
                                                            '*** opponents cards on positions 15x don't have advantage
                                                            If f2.fNotToLoseAdvantage(vFriend15x, -1, -1, 2) = True And _
                                                                f2.fNotToLoseAdvantage(vFriend15xx, -1, -1, 2) = True And _
                                                                f2.fNotToLoseAdvantage(vFriend15xxx, -1, -1, 2) = True And _
                                                                f2.fNotToLoseAdvantage(vFriend15xxxx, -1, -1, 2) = True Then
                                                                '*** opponents pair 13xy execute
                                                                For vm = 0 To vNumPozicIgrok13 - 1
                                                                    ' Every 13 row is tried in order, and the method
                                                                    ' leaves on the first one that passes. Row order
                                                                    ' therefore decides which result is kept when
                                                                    ' several rows would qualify.
                                                                    vPos13_A0 = vPozicIgrok13(vm, 0)
                                                                    vPos13_A1 = vPozicIgrok13(vm, 3)
                                                                    vPos13_A2 = vPozicIgrok13(vm, 4)
                                                                    vPos13_A3 = vPozicIgrok13(vm, 5)
                                                                    vFriend13x = vPozicIgrok13(vm, 8)
                                                                    vFriend13xx = vPozicIgrok13(vm, 9)
                                                                    vFlag_prize2x = vPozicIgrok13(vm, 10)
                                                                    '*** opponents pair 20xy execute
                                                                    vFlag5 = 0
                                                                    ' Looks for the 20 pair inside the 13 row's group of
                                                                    ' four, testing column 0 of the 20 row first. If
                                                                    ' both pair values are in the group, vFriend20x
                                                                    ' takes the column 0 value.
                                                                    If vFlag5 = 0 Then
                                                                        Select Case vPos20xy
                                                                            Case vPos13_A0, vPos13_A1, vPos13_A2, vPos13_A3
                                                                                vFlag5 = 1
                                                                                vFriend20x = vPos20xy
                                                                        End Select
                                                                    End If
                                                                    If vFlag5 = 0 Then
                                                                        Select Case vPos20xz
                                                                            Case vPos13_A0, vPos13_A1, vPos13_A2, vPos13_A3
                                                                                vFlag5 = 1
                                                                                vFriend20x = vPos20xz
                                                                        End Select
                                                                    End If
                                                                    ' Removes vFriend20x from the group and keeps the
                                                                    ' other three in column order. Example: with the
                                                                    ' group 5, 8, 14, 20 and vFriend20x = 14, the result
                                                                    ' is vFriend20xy = 5, vFriend20xz = 8 and
                                                                    ' vFriend20xzx = 20. If the group holds the value
                                                                    ' more than once, several of these Ifs run and the
                                                                    ' last one decides.
                                                                    If vFlag5 = 1 Then
                                                                        '*** opponents prize pair 20xy execute
                                                                        If vFriend20x = vPos13_A0 Then
                                                                            vFriend20xy = vPos13_A1
                                                                            vFriend20xz = vPos13_A2
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A1 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A2
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A2 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A1
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A3 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A1
                                                                            vFriend20xzx = vPos13_A2
                                                                        End If
                                                                        ' Column 1 of the 15 row, or failing that column 2,
                                                                        ' must be one of those three values. The value found
                                                                        ' is stored in vFriend20xyz so that it can be
                                                                        ' removed next.
                                                                        vi4 = 0
                                                                        If vi4 = 0 Then
                                                                            Select Case vFriend15x
                                                                                Case vFriend20xy, vFriend20xz, vFriend20xzx
                                                                                    vi4 = 1
                                                                                    vFriend20xyz = vFriend15x
                                                                            End Select
                                                                        End If
                                                                        If vi4 = 0 Then
                                                                            Select Case vFriend15xx
                                                                                Case vFriend20xy, vFriend20xz, vFriend20xzx
                                                                                    vi4 = 1
                                                                                    vFriend20xyz = vFriend15xx
                                                                            End Select
                                                                        End If
                                                                        ' Removes vFriend20xyz from the three and keeps the
                                                                        ' other two in order. Continuing the example with
                                                                        ' vFriend15x = 8, the values left are vFriend20xy1 =
                                                                        ' 5 and vFriend20xz1 = 20.
                                                                        If vi4 = 1 Then
                                                                            If vFriend20xyz = vFriend20xy Then
                                                                                vFriend20xy1 = vFriend20xz
                                                                                vFriend20xz1 = vFriend20xzx
                                                                            End If
                                                                            If vFriend20xyz = vFriend20xz Then
                                                                                vFriend20xy1 = vFriend20xy
                                                                                vFriend20xz1 = vFriend20xzx
                                                                            End If
                                                                            If vFriend20xyz = vFriend20xzx Then
                                                                                vFriend20xy1 = vFriend20xy
                                                                                vFriend20xz1 = vFriend20xz
                                                                            End If
                                                                            ' Column 0 of the outer 24 row, or failing that
                                                                            ' column 1, must be one of the two remaining values.
                                                                            ' In the example, vPrize20xx = 20 matches, so
                                                                            ' vPrize20xyz = 20.
                                                                            vi1 = 0
                                                                            If vi1 = 0 Then
                                                                                Select Case vPrize20xx
                                                                                    Case vFriend20xy1, vFriend20xz1
                                                                                        vi1 = 1
                                                                                        vPrize20xyz = vPrize20xx
                                                                                End Select
                                                                            End If
                                                                            If vi1 = 0 Then
                                                                                Select Case vPrize20xz
                                                                                    Case vFriend20xy1, vFriend20xz1
                                                                                        vi1 = 1
                                                                                        vPrize20xyz = vPrize20xz
                                                                                End Select
                                                                            End If
                                                                            ' vPos20x2 becomes the 20 pair value not used as
                                                                            ' vFriend20x. viFriend20x12 becomes the remaining
                                                                            ' group value that the outer 24 row did not match,
                                                                            ' which is 5 in the example.
                                                                            If vi1 = 1 Then
                                                                                If vFriend20x = vPos20xy Then vPos20x2 = vPos20xz
                                                                                If vFriend20x = vPos20xz Then vPos20x2 = vPos20xy
                                                                                If vPrize20xyz = vFriend20xy1 Then viFriend20x12 = vFriend20xz1
                                                                                If vPrize20xyz = vFriend20xz1 Then viFriend20x12 = vFriend20xy1
                                                                                ' The last filter: those two values and columns 8
                                                                                ' and 9 of the 13 row must each get False from
                                                                                ' fAdvantage_loss. And binds tighter than Or, so the
                                                                                ' Igrok part reads Igrok = "0" Or (Igrok = "+" And
                                                                                ' either row flag is 1). Any other Igrok value
                                                                                ' rejects every combination.
                                                                                If f2.fAdvantage_loss(viFriend20x12) = False And _
                                                                                    f2.fAdvantage_loss(vPos20x2) = False And _
                                                                                    f2.fAdvantage_loss(vFriend13x) = False And _
                                                                                    f2.fAdvantage_loss(vFriend13xx) = False And _
                                                                                    (Igrok = "0" Or Igrok = "+" And (vFlag_prize2xx = 1 Or vFlag_prize2x = 1)) Then
                                                                                    ' The only way to produce a result: the 20 value
                                                                                    ' shared with the 13 row goes to vPozicIgrok and
                                                                                    ' vFlag3 is set to 1. Exit Sub leaves all five loops
                                                                                    ' at once, so no later row can overwrite the result.
                                                                                    vPozicIgrok = vFriend20x
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        End If
        ' Mirrors the n = 2 branch on the vPozicProtivnik tables, using the same columns and the
        ' same leftover logic. It differs in which f2 methods are called, in the Boolean each must
        ' return, and in testing Protivnik instead of Igrok. The result still goes to vPozicIgrok.
        If n = 1 Then
            ' Bounds come from the vNumPozicProtivnik counts, so a count of 0 skips this branch
            ' entirely.
            For vi = 0 To vNumPozicProtivnik20 - 1
                ' Same layout as the other branch's 20 table: columns 0 and 1 are the pair later
                ' found in the 13 group, and columns 3 to 5 are the group of three.
                vPos20xy = vPozicProtivnik20(vi, 0)
                vPos20xz = vPozicProtivnik20(vi, 1)
                vPos20yz32 = vPozicProtivnik20(vi, 3)
                vPos20yz42 = vPozicProtivnik20(vi, 4)
                vPos20z52 = vPozicProtivnik20(vi, 5)
                ' Each Protivnik 24 row is paired with the current 20 row. Columns 0, 1, 4 and 5
                ' feed the first check and columns 2 and 3 are the pair.
                For vj = 0 To vNumPozicProtivnik24 - 1
                    vPrize20xx = vPozicProtivnik24(vj, 0)
                    vPrize20xz = vPozicProtivnik24(vj, 1)
                    vPrize20xz74 = vPozicProtivnik24(vj, 4)
                    vPrize20x75 = vPozicProtivnik24(vj, 5)
                    vPrize24xy = vPozicProtivnik24(vj, 2)
                    vPrize24xz = vPozicProtivnik24(vj, 3)
                    ' Read only by the last test, when Protivnik is "+".
                    vFlag_prize2xx = vPozicProtivnik24(vj, 6)
                    '*** friend pair 20xy execute here
                    vFlag1 = 0
                    ' As in the other branch, the shared value of the outer pair goes to
                    ' vPrize24xy1 and the other to vPrize24xz1, and column 2 wins if both match.
                    If vFlag1 = 0 Then
                        Select Case vPrize24xy
                            Case vPos20yz32, vPos20yz42, vPos20z52
                                vFlag1 = 1
                                vPrize24xy1 = vPrize24xy
                                vPrize24xz1 = vPrize24xz
                        End Select
                    End If
                    If vFlag1 = 0 Then
                        Select Case vPrize24xz
                            Case vPos20yz32, vPos20yz42, vPos20z52
                                vFlag1 = 1
                                vPrize24xy1 = vPrize24xz
                                vPrize24xz1 = vPrize24xy
                        End Select
                    End If
                    '*** friends cards on positions 20x
                    vFlag2 = 0
                    ' The first shared group value in column order 3, 4, 5 is dropped, and the
                    ' other two are kept to be matched against the inner 24 row.
                    If vFlag2 = 0 Then
                        Select Case vPos20yz32
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz42
                                vFriend20y1 = vPos20z52
                        End Select
                    End If
                    If vFlag2 = 0 Then
                        Select Case vPos20yz42
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz32
                                vFriend20y1 = vPos20z52
                        End Select
                    End If
                    If vFlag2 = 0 Then
                        Select Case vPos20z52
                            Case vPrize24xy, vPrize24xz
                                vFlag2 = 1
                                vFriend20x1 = vPos20yz32
                                vFriend20y1 = vPos20yz42
                        End Select
                    End If
                    ' This branch uses fAdvantage_prize_4Z in place of fAdvantage_loss, and it
                    ' must return False for each of the outer row's columns 0, 1, 4 and 5.
                    If vFlag1 = 1 And vFlag2 = 1 Then
                        '*** prize cards should not have advantage and friends cards should not have advantage in 1st card
                        If f2.fAdvantage_prize_4Z(vPrize20xx) = False And _
                            f2.fAdvantage_prize_4Z(vPrize20xz) = False And _
                            f2.fAdvantage_prize_4Z(vPrize20xz74) = False And _
                            f2.fAdvantage_prize_4Z(vPrize20x75) = False Then '*** and advantage in new loss circulation
                            ' Inner scan of the same Protivnik 24 table. Rows sharing the outer
                            ' row's column 0, including the outer row itself, are skipped.
                            For vk = 0 To vNumPozicProtivnik24 - 1
                                vPrize24x1 = vPozicProtivnik24(vk, 0)
                                vPrize24x = vPozicProtivnik24(vk, 1)
                                vPrize24x74 = vPozicProtivnik24(vk, 4)
                                vPrize24x75 = vPozicProtivnik24(vk, 5)
                                vPrize20xy13 = vPozicProtivnik24(vk, 2)
                                vPrize20xz13 = vPozicProtivnik24(vk, 3)
                                '*** friend prize card different from that tested
                                If vPrize20xx <> vPrize24x1 Then
                                    '*** friend prize low card on position 20y
                                    vFlag6 = 0
                                    ' Example: with left-overs 7 and 11 and an inner pair of 7 and
                                    ' 12, vFriend20x1 = 7 matches first, so vFriend20x11 = 11 and
                                    ' the second test is skipped.
                                    If vFlag6 = 0 Then
                                        Select Case vFriend20x1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag6 = 1
                                                vFriend20x11 = vFriend20y1
                                        End Select
                                    End If
                                    If vFlag6 = 0 Then
                                        Select Case vFriend20y1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag6 = 1
                                                vFriend20x11 = vFriend20x1
                                        End Select
                                    End If
                                    '*** friend cards on position 4Z - 20z
                                    vFlag4 = 0
                                    ' As before, the outer pair's unmatched value must also appear
                                    ' in the inner pair.
                                    If vFlag4 = 0 Then '*** prize low card on position 20z
                                        Select Case vPrize24xz1
                                            Case vPrize20xy13, vPrize20xz13
                                                vFlag4 = 1
                                        End Select
                                    End If
                                    ' Here fAdvantage_prize must return False for each of the
                                    ' inner row's four values, called with the inner pair's first
                                    ' value, -1 and 2. This is the opposite Boolean to the True
                                    ' required from fNotToLoseAdvantage in the other branch.
                                    If vFlag6 = 1 And vFlag4 = 1 Then
                                        '*** correct result with prize card on position 20z was not found on 16th circulation
                                        If f2.fAdvantage_prize(vPrize24x1, vPrize20xy13, -1, 2) = False And _
                                            f2.fAdvantage_prize(vPrize24x, vPrize20xy13, -1, 2) = False And _
                                            f2.fAdvantage_prize(vPrize24x74, vPrize20xy13, -1, 2) = False And _
                                            f2.fAdvantage_prize(vPrize24x75, vPrize20xy13, -1, 2) = False Then
                                            '*** looking for opponent 20xy pair execute
                                            For vl = 0 To vNumPozicProtivnik15 - 1
                                                ' This also writes the non-local vPos1_1 on every 15
                                                ' row scanned. A row is accepted only when its
                                                ' column 0 equals column 0 or 1 of the inner 24 row.
                                                vPos1_1 = vPozicProtivnik15(vl, 0)
                                                Select Case vPos1_1
                                                    Case vPrize24x1, vPrize24x
                                                        vFriend15 = vPozicProtivnik15(vl, 3)
                                                        vFriend15x = vPozicProtivnik15(vl, 1)
                                                        vFriend15xx = vPozicProtivnik15(vl, 2)
                                                        vFriend15xxx = vPozicProtivnik15(vl, 6)
                                                        vFriend15xxxx = vPozicProtivnik15(vl, 7)
                                                        vFriend20 = vPozicProtivnik15(vl, 0)
                                                        '*** friend pair 15y must be on position 20x
                                                        vFlag_friend = 0
                                                        ' Column 3 of the 15 row must equal the 20 value
                                                        ' left in vFriend20x11.
                                                        If vFlag_friend = 0 Then
                                                            Select Case vFriend15
                                                                Case vFriend20x11
                                                                    vFlag_friend = 1
                                                            End Select
                                                        End If
                                                        ' Columns 1, 2, 6 and 7 of the 15 row must each get
                                                        ' False from fAdvantage_prize with -1, -1 and 2.
                                                        If vFlag_friend = 1 Then
                                                            '*** opponents cards on positions 15x don't have advantage
                                                            If f2.fAdvantage_prize(vFriend15x, -1, -1, 2) = False And _
                                                                f2.fAdvantage_prize(vFriend15xx, -1, -1, 2) = False And _
                                                                f2.fAdvantage_prize(vFriend15xxx, -1, -1, 2) = False And _
                                                                f2.fAdvantage_prize(vFriend15xxxx, -1, -1, 2) = False Then
                                                                '*** opponents pair 13xy execute
                                                                For vm = 0 To vNumPozicProtivnik13 - 1
                                                                    ' Same 13 columns as the other branch. The first row
                                                                    ' that passes every later test ends the method.
                                                                    vPos13_A0 = vPozicProtivnik13(vm, 0)
                                                                    vPos13_A1 = vPozicProtivnik13(vm, 3)
                                                                    vPos13_A2 = vPozicProtivnik13(vm, 4)
                                                                    vPos13_A3 = vPozicProtivnik13(vm, 5)
                                                                    vFriend13x = vPozicProtivnik13(vm, 8)
                                                                    vFriend13xx = vPozicProtivnik13(vm, 9)
                                                                    vFlag_prize2x = vPozicProtivnik13(vm, 10)
                                                                    '*** opponents pair 20xy execute
                                                                    vFlag5 = 0
                                                                    ' The 20 pair is looked up in the group of four,
                                                                    ' column 0 first, so the column 0 value wins when
                                                                    ' both are present.
                                                                    If vFlag5 = 0 Then
                                                                        Select Case vPos20xy
                                                                            Case vPos13_A0, vPos13_A1, vPos13_A2, vPos13_A3
                                                                                vFlag5 = 1
                                                                                vFriend20x = vPos20xy
                                                                        End Select
                                                                    End If
                                                                    If vFlag5 = 0 Then
                                                                        Select Case vPos20xz
                                                                            Case vPos13_A0, vPos13_A1, vPos13_A2, vPos13_A3
                                                                                vFlag5 = 1
                                                                                vFriend20x = vPos20xz
                                                                        End Select
                                                                    End If
                                                                    ' The group minus vFriend20x, in column order. A
                                                                    ' repeated group value lets more than one of these
                                                                    ' Ifs run, and the last one sets the three values.
                                                                    If vFlag5 = 1 Then
                                                                        '*** opponents prize pair 20xy execute
                                                                        If vFriend20x = vPos13_A0 Then
                                                                            vFriend20xy = vPos13_A1
                                                                            vFriend20xz = vPos13_A2
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A1 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A2
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A2 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A1
                                                                            vFriend20xzx = vPos13_A3
                                                                        End If
                                                                        If vFriend20x = vPos13_A3 Then
                                                                            vFriend20xy = vPos13_A0
                                                                            vFriend20xz = vPos13_A1
                                                                            vFriend20xzx = vPos13_A2
                                                                        End If
                                                                        ' Column 1 of the 15 row, then column 2, is looked
                                                                        ' for among those three values.
                                                                        vi4 = 0
                                                                        If vi4 = 0 Then
                                                                            Select Case vFriend15x
                                                                                Case vFriend20xy, vFriend20xz, vFriend20xzx
                                                                                    vi4 = 1
                                                                                    vFriend20xyz = vFriend15x
                                                                            End Select
                                                                        End If
                                                                        If vi4 = 0 Then
                                                                            Select Case vFriend15xx
                                                                                Case vFriend20xy, vFriend20xz, vFriend20xzx
                                                                                    vi4 = 1
                                                                                    vFriend20xyz = vFriend15xx
                                                                            End Select
                                                                        End If
                                                                        ' Removes the value matched by the 15 row, leaving
                                                                        ' two candidates for the outer 24 row.
                                                                        If vi4 = 1 Then
                                                                            If vFriend20xyz = vFriend20xy Then
                                                                                vFriend20xy1 = vFriend20xz
                                                                                vFriend20xz1 = vFriend20xzx
                                                                            End If
                                                                            If vFriend20xyz = vFriend20xz Then
                                                                                vFriend20xy1 = vFriend20xy
                                                                                vFriend20xz1 = vFriend20xzx
                                                                            End If
                                                                            If vFriend20xyz = vFriend20xzx Then
                                                                                vFriend20xy1 = vFriend20xy
                                                                                vFriend20xz1 = vFriend20xz
                                                                            End If
                                                                            ' Column 0 of the outer row is tried first, then
                                                                            ' column 1, against the two candidates.
                                                                            vi1 = 0
                                                                            If vi1 = 0 Then
                                                                                Select Case vPrize20xx
                                                                                    Case vFriend20xy1, vFriend20xz1
                                                                                        vi1 = 1
                                                                                        vPrize20xyz = vPrize20xx
                                                                                End Select
                                                                            End If
                                                                            If vi1 = 0 Then
                                                                                Select Case vPrize20xz
                                                                                    Case vFriend20xy1, vFriend20xz1
                                                                                        vi1 = 1
                                                                                        vPrize20xyz = vPrize20xz
                                                                                End Select
                                                                            End If
                                                                            ' Picks the unused 20 pair value and the unmatched
                                                                            ' candidate, exactly as in the other branch.
                                                                            If vi1 = 1 Then
                                                                                If vFriend20x = vPos20xy Then vPos20x2 = vPos20xz
                                                                                If vFriend20x = vPos20xz Then vPos20x2 = vPos20xy
                                                                                If vPrize20xyz = vFriend20xy1 Then viFriend20x12 = vFriend20xz1
                                                                                If vPrize20xyz = vFriend20xz1 Then viFriend20x12 = vFriend20xy1
                                                                                ' fAdvantage_prize_4Z must return False for all four
                                                                                ' values. The Protivnik test groups as Protivnik =
                                                                                ' "0" Or (Protivnik = "+" And either row flag is 1).
                                                                                If f2.fAdvantage_prize_4Z(viFriend20x12) = False And _
                                                                                    f2.fAdvantage_prize_4Z(vPos20x2) = False And _
                                                                                    f2.fAdvantage_prize_4Z(vFriend13x) = False And _
                                                                                    f2.fAdvantage_prize_4Z(vFriend13xx) = False And _
                                                                                    (Protivnik = "0" Or Protivnik = "+" And (vFlag_prize2xx = 1 Or vFlag_prize2x = 1)) Then
                                                                                    ' Even in this branch the result is written to
                                                                                    ' vPozicIgrok, and vFlag3 = 1 marks that a match was
                                                                                    ' found before the method exits.
                                                                                    vPozicIgrok = vFriend20x
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        End If
    End Sub
End Class

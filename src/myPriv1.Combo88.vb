Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a chain of positions across six linked stages: table 20, then 15, 12, 24, 15
    ''' again, and 24 again. Each stage takes only rows whose column 0 equals a value carried from
    ''' the stage before. n = 2 searches the player's tables and n = 1 the opponent's; any other n
    ''' does nothing. The first full chain found stores the starting key from table 20 and returns
    ''' at once, so table row order decides which start is chosen.
    ''' </summary>
    Private Sub fCombo88(ByVal n As Integer)
        ' All of these locals are Integers that start at 0 on each call and are shared by both
        ' branches. Each stage reassigns its own variables from the row it has just matched. A
        ' value that a deeper stage reads therefore always comes from the row its enclosing loop
        ' is on at that moment.
        Dim vPok2, vPok3 As Integer
        ' vPok4 holds the column 0 key of the row most recently read by whichever loop ran last.
        ' vPok11, vPok12 and vPok13 are filled from the stage 5 table 15 row. vPok4 is the value
        ' that every Select Case and every leftover-key test compares against.
        Dim vPok11, vPok12, vPok13, vPok4 As Integer
        ' vFlag1 records whether the stage 3 match key was found among v03 and v0301. It is reset
        ' to 0 before each test and set to 1 by the first branch that matches, so a later branch
        ' cannot overwrite that result.
        Dim vFlag1 As Integer
        ' vFlag2 does the same job for stage 4, where the matched key is looked for among the
        ' three keys v0102, v0302 and v06.
        Dim vFlag2 As Integer
        ' vFlag30 does the same job for stage 5, where the matched key is looked for among vPok2
        ' and vPok3.
        Dim vFlag30 As Integer
        ' vFlag4 does the same job for stage 6, where the matched key is looked for among vPok12
        ' and vPok13.
        Dim vFlag4 As Integer
        ' These variables hold table 20 columns 0, 1, 3, 4 and 5 of the stage 1 row. Column 0
        ' links the row to stage 2, and column 1 is the value checked in stage 1.
        Dim v01, v02, v04, v2001, v2002 As Integer
        ' These variables hold the stage 2 table 15 row. v0101 is column 0, v03 and v0301 are
        ' columns 1 and 2, v1501 and v1502 are columns 6 and 7, and v4 is column 3.
        Dim v0101, v03, v0301, v1501, v1502, v4 As Integer
        ' These variables hold the stage 3 table 12 row, columns 0 to 5. Columns 0, 2 and 3
        ' (v0102, v0302, v06) are the keys searched in stage 4, and columns 4 and 5 are the values
        ' checked.
        Dim v0102, v05, v0302, v06, v1201, v1202 As Integer
        ' v001 is whichever of v03 and v0301 did not link the stage 3 row.
        Dim v001 As Integer
        ' These variables hold the stage 4 table 24 row, columns 0 to 5. v0303 and v0403 (columns
        ' 2 and 3) take part in the distinctness tests of stages 5 and 6.
        Dim v0103, v0104, v0105, v0106, v0303, v0403 As Integer
        ' vPok1501, vPok1502 and vPok44 hold columns 6, 7 and 3 of the stage 5 table 15 row.
        ' vPok233 is the leftover of vPok2 and vPok3.
        Dim vPok1501, vPok1502, vPok44, vPok233 As Integer
        ' These variables hold the stage 6 table 24 row. vPok21, vPok22 and vPok23 are columns 1,
        ' 4 and 5. vPok333 and vPok43 are columns 2 and 3. vPok433 is column 0.
        Dim vPok21, vPok22, vPok23, vPok333, vPok43, vPok433 As Integer
        ' vPok23322 is whichever of vPok12 and vPok13 did not link the stage 6 row. It is the
        ' value checked last before a chain is accepted.
        Dim vPok23322 As Integer

        ' Player side. Every rejection check here uses f2.fAdvantage_loss or f2.fAdvantage_loss_2.
        If n = 2 Then

            ' The search runs only when Igrok is "0". Otherwise neither vPozicIgrok nor vFlag3 is
            ' touched.
            If Igrok = "0" Then
                ' Stage 1 goes over table 20. A count of 0 gives the loop range 0 To -1, so
                ' nothing runs. Each count must not be larger than its table's row dimension, or
                ' the read throws.
                For i = 0 To vNumPozicIgrok20 - 1
                    ' Column 0 (v01) is the link key to stage 2 and is also the value stored on
                    ' success. Column 1 (v02) goes through the stage 1 check below.
                    v01 = vPozicIgrok20(i, 0)
                    v02 = vPozicIgrok20(i, 1)
                    v04 = vPozicIgrok20(i, 3)
                    v2001 = vPozicIgrok20(i, 4)
                    ' Reading column 5 means every table 20 row must have at least six columns.
                    ' Otherwise this line throws IndexOutOfRangeException before any check runs.
                    v2002 = vPozicIgrok20(i, 5)
                    ' A table 20 row whose column 1 fails f2.fAdvantage_loss is dropped before any
                    ' deeper scan.
                    If Not f2.fAdvantage_loss(v02) Then
                        ' The condition is the constant True, so the body always runs. Only the
                        ' column 1 check above filters table 20 rows.
                        If True Then
                            ' Stage 2 takes the table 15 rows whose column 0 matches the start key
                            ' v01. More than one row may match, and each one is tried in turn.
                            For k = 0 To vNumPozicIgrok15 - 1
                                ' For each accepted table 20 row the whole of table 15 is scanned,
                                ' and every deeper stage scans its whole table in the same way.
                                ' The worst-case work is therefore the product of the six row
                                ' counts: N20 × N15 × N12 × N24 × N15 × N24.
                                vPok4 = vPozicIgrok15(k, 0)
                                ' vPok4 is shared by every stage, and each inner loop writes over
                                ' it. Each stage must finish comparing against vPok4 before it
                                ' starts its inner loop.
                                Select Case vPok4
                                    ' Case v01 compares against the value v01 holds at this
                                    ' moment. Rows whose key differs go to the empty Case Else,
                                    ' and the loop moves on to the next k.
                                    Case v01
                                        ' Because of the Case match, v0101 always equals v01 here.
                                        v0101 = vPozicIgrok15(k, 0)
                                        ' Columns 1 and 2 (v03 and v0301) are the two link keys
                                        ' that stage 3 looks for in table 12.
                                        v03 = vPozicIgrok15(k, 1)
                                        v0301 = vPozicIgrok15(k, 2)
                                        ' Column 3 (v4) is kept so the later stages can require
                                        ' that it differs from their own column values.
                                        v1501 = vPozicIgrok15(k, 6)
                                        ' Reading column 7 requires every table 15 row to have at
                                        ' least eight columns.
                                        v1502 = vPozicIgrok15(k, 7)
                                        v4 = vPozicIgrok15(k, 3)
                                        ' Both columns 6 and 7 must pass. VB And does not
                                        ' short-circuit, so both f2 calls run even when the first
                                        ' one already fails.
                                        If Not f2.fAdvantage_loss(v1501) And Not f2.fAdvantage_loss(v1502) Then
                                            ' Both constant True conditions always pass. Entry
                                            ' into stage 3 therefore depends only on the column 6
                                            ' and column 7 check just above.
                                            If True Then
                                                If True Then
                                                    ' Stage 3 takes the table 12 rows whose key is
                                                    ' either of the two values (v03, v0301) from the
                                                    ' table 15 row.
                                                    For j = 0 To vNumPozicIgrok12 - 1
                                                        ' Stage 3 scans every table 12 row for each accepted
                                                        ' table 15 row. The same table 12 row can therefore
                                                        ' be matched again later under a different table 15
                                                        ' row or table 20 row.
                                                        vPok4 = vPozicIgrok12(j, 0)
                                                        Select Case vPok4
                                                            ' A Case list matches when vPok4 equals any value in
                                                            ' it. For example, v03 = 4 and v0301 = 7 accept rows
                                                            ' keyed 4 or 7 and skip every other row.
                                                            Case v03, v0301
                                                                ' v0102 repeats the matched key, so it equals either
                                                                ' v03 or v0301.
                                                                v0102 = vPozicIgrok12(j, 0)
                                                                v05 = vPozicIgrok12(j, 1)
                                                                v0302 = vPozicIgrok12(j, 2)
                                                                v06 = vPozicIgrok12(j, 3)
                                                                ' Columns 4 and 5 (v1201 and v1202) are the two
                                                                ' values checked on the next line. Table 12 rows
                                                                ' must have at least six columns.
                                                                v1201 = vPozicIgrok12(j, 4)
                                                                v1202 = vPozicIgrok12(j, 5)
                                                                ' Not binds tighter than And, so each call is
                                                                ' negated on its own before the results are joined.
                                                                ' The row passes only when neither v1201 nor v1202
                                                                ' fails its check.
                                                                If Not f2.fAdvantage_loss(v1201) And Not f2.fAdvantage_loss(v1202) Then
                                                                    ' The Case above guarantees vPok4 equals v03 or
                                                                    ' v0301, so vFlag1 always ends as 1. Checking v03
                                                                    ' first means that when the two values are equal,
                                                                    ' v001 = v0301, which is the same value. Example:
                                                                    ' v03 = 4, v0301 = 7, matched key 7 gives v001 = 4.
                                                                    vFlag1 = 0
                                                                    ' vFlag1 has just been set to 0, so this first test
                                                                    ' always passes, and the matched key is compared
                                                                    ' with v03 first.
                                                                    If vFlag1 = 0 Then
                                                                        If vPok4 = v03 Then
                                                                            v001 = v0301
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    ' This second test runs only when the matched key
                                                                    ' was not v03. That means it was v0301, so v001
                                                                    ' takes v03.
                                                                    If vFlag1 = 0 Then
                                                                        If vPok4 = v0301 Then
                                                                            v001 = v03
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    ' Each of the two table 15 keys is now used once:
                                                                    ' one of them linked this table 12 row, and v001 is
                                                                    ' checked next. vFlag1 is 1 on every path to this
                                                                    ' point.
                                                                    If vFlag1 = 1 Then
                                                                        ' The value that was not matched must also pass the
                                                                        ' check, or this table 12 row is skipped.
                                                                        If Not f2.fAdvantage_loss(v001) Then
                                                                            ' Stage 4 takes the table 24 rows keyed by any of
                                                                            ' the three values v0102, v0302, v06 from the table
                                                                            ' 12 row.
                                                                            For l = 0 To vNumPozicIgrok24 - 1
                                                                                ' Stage 4 scans all of table 24 for each table 12
                                                                                ' row that passes. vPok4 takes the column 0 key of
                                                                                ' each row in turn.
                                                                                vPok4 = vPozicIgrok24(l, 0)
                                                                                Select Case vPok4
                                                                                    ' The list includes v0102, the key that linked stage
                                                                                    ' 3. A table 24 row keyed by that same key is
                                                                                    ' accepted, as well as rows keyed by the other two.
                                                                                    ' Example: v0102 = 7, v0302 = 9, v06 = 12 accepts
                                                                                    ' keys 7, 9 or 12.
                                                                                    Case v0102, v0302, v06
                                                                                        ' Column 1 (v0103) is the value tested with the _2
                                                                                        ' variant below. Table 24 rows must have at least
                                                                                        ' six columns.
                                                                                        v0103 = vPozicIgrok24(l, 1)
                                                                                        v0105 = vPozicIgrok24(l, 4)
                                                                                        v0106 = vPozicIgrok24(l, 5)
                                                                                        ' Columns 2 and 3 (v0303 and v0403) are overwritten
                                                                                        ' by every matching table 24 row, including rows
                                                                                        ' that then fail. Stage 5 runs only inside a passing
                                                                                        ' row, so it always sees that row's values.
                                                                                        v0303 = vPozicIgrok24(l, 2)
                                                                                        v0403 = vPozicIgrok24(l, 3)
                                                                                        ' v0104 equals the matched key vPok4 because of the
                                                                                        ' Case match.
                                                                                        v0104 = vPozicIgrok24(l, 0)

                                                                                        ' Only column 1 is checked at this stage, and it
                                                                                        ' uses the _2 variant of the check. Columns 4 and 5
                                                                                        ' are read but are not part of the test.
                                                                                        If Not f2.fAdvantage_loss_2(v0103) Then
                                                                                            ' vPok2 and vPok3 are set to the two keys of the
                                                                                            ' triple that did not match. Example: (v0102, v0302,
                                                                                            ' v06) = (5, 9, 12) with matched key 9 gives vPok2 =
                                                                                            ' 5 and vPok3 = 12. If two keys in the triple are
                                                                                            ' equal, the earlier branch wins. The Case match
                                                                                            ' guarantees vFlag2 ends as 1.
                                                                                            vFlag2 = 0
                                                                                            ' vFlag2 was just set to 0, so the matched key is
                                                                                            ' compared with v0102 first.
                                                                                            If vFlag2 = 0 Then
                                                                                                ' Duplicate keys example: (v0102, v0302, v06) = (7,
                                                                                                ' 7, 12) with matched key 7 enters this branch. That
                                                                                                ' sets vPok2 = 7 and vPok3 = 12, and the two later
                                                                                                ' branches are skipped.
                                                                                                If vPok4 = v0102 Then
                                                                                                    vPok2 = v0302 : vPok3 = v06
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This branch is reached only when the key did not
                                                                                            ' equal v0102. The earlier branch's flag stops this
                                                                                            ' branch from overwriting a result already set.
                                                                                            If vFlag2 = 0 Then
                                                                                                If vPok4 = v0302 Then
                                                                                                    vPok2 = v0102 : vPok3 = v06
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This branch is reached only when the key equals
                                                                                            ' neither v0102 nor v0302, so by the Case match it
                                                                                            ' equals v06. Example: (2, 6, 11) with key 11 gives
                                                                                            ' vPok2 = 2 and vPok3 = 6.
                                                                                            If vFlag2 = 0 Then
                                                                                                If vPok4 = v06 Then
                                                                                                    vPok2 = v0102 : vPok3 = v0302
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' vPok2 and vPok3 now hold the two keys that were
                                                                                            ' not used to reach this table 24 row. Stage 5 looks
                                                                                            ' only for those two keys, not for the key that
                                                                                            ' linked stage 4.
                                                                                            If vFlag2 = 1 Then
                                                                                                ' Both gates here pass on every path, so stage 5
                                                                                                ' runs once for each table 24 row whose column 1
                                                                                                ' passes the _2 check.
                                                                                                If True Then
                                                                                                    ' Stage 5 goes over table 15 again. This time it
                                                                                                    ' looks for rows keyed by either of the two keys
                                                                                                    ' left over from stage 4.
                                                                                                    For m = 0 To vNumPozicIgrok15 - 1
                                                                                                        ' Stage 5 rescans the same table 15 used in stage 2.
                                                                                                        ' The stage 2 row itself can match again here if its
                                                                                                        ' key equals vPok2 or vPok3.
                                                                                                        vPok4 = vPozicIgrok15(m, 0)
                                                                                                        Select Case vPok4
                                                                                                            ' Example: vPok2 = 5 and vPok3 = 12 accept table 15
                                                                                                            ' rows keyed 5 or 12. A row keyed 9 goes to Case
                                                                                                            ' Else.
                                                                                                            Case vPok2, vPok3
                                                                                                                ' vPok11 equals the matched key.
                                                                                                                vPok11 = vPozicIgrok15(m, 0)
                                                                                                                ' Columns 1 and 2 (vPok12 and vPok13) become the two
                                                                                                                ' keys that stage 6 searches for in table 24.
                                                                                                                vPok12 = vPozicIgrok15(m, 1)
                                                                                                                vPok13 = vPozicIgrok15(m, 2)
                                                                                                                vPok1501 = vPozicIgrok15(m, 6)
                                                                                                                vPok1502 = vPozicIgrok15(m, 7)
                                                                                                                ' vPok44 is compared with the three earlier column
                                                                                                                ' values in the test below and is compared again in
                                                                                                                ' stage 6.
                                                                                                                vPok44 = vPozicIgrok15(m, 3)

                                                                                                                ' Column 3 of this row (vPok44) must differ from the
                                                                                                                ' column 3 taken in stage 2 and from columns 2 and 3
                                                                                                                ' of the stage 4 row. Columns 6 and 7 are checked
                                                                                                                ' with the _2 variant.
                                                                                                                If v4 <> vPok44 And v0303 <> vPok44 And v0403 <> vPok44 And Not f2.fAdvantage_loss_2(vPok1501) And Not f2.fAdvantage_loss_2(vPok1502) Then
                                                                                                                    ' Example for the guarding test: v4 = 2, v0303 = 6,
                                                                                                                    ' v0403 = 9 and vPok44 = 6 fails, because vPok44
                                                                                                                    ' equals v0303. With vPok44 = 4 all three
                                                                                                                    ' comparisons pass, and the result depends on the
                                                                                                                    ' two _2 checks.
                                                                                                                    vFlag30 = 0
                                                                                                                    ' This is the same first-match pattern as before.
                                                                                                                    ' vPok233 is whichever of vPok2 and vPok3 was not
                                                                                                                    ' matched. When the two are equal, vPok233 = vPok3.
                                                                                                                    If vFlag30 = 0 Then
                                                                                                                        ' Example: vPok2 = 5, vPok3 = 12 and matched key 12
                                                                                                                        ' skip this branch. The next branch then sets
                                                                                                                        ' vPok233 = 5.
                                                                                                                        If vPok4 = vPok2 Then
                                                                                                                            vPok233 = vPok3
                                                                                                                            vFlag30 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' This branch runs only when the key was not vPok2,
                                                                                                                    ' so by the Case match it equals vPok3.
                                                                                                                    If vFlag30 = 0 Then
                                                                                                                        If vPok4 = vPok3 Then
                                                                                                                            vPok233 = vPok2
                                                                                                                            vFlag30 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' The three keys of the stage 3 row are now all
                                                                                                                    ' accounted for. One linked stage 4, one linked
                                                                                                                    ' stage 5, and vPok233 is the one checked next.
                                                                                                                    If vFlag30 = 1 Then
                                                                                                                        ' The leftover key from the triple must pass the
                                                                                                                        ' plain check before stage 6 is searched.
                                                                                                                        If Not f2.fAdvantage_loss(vPok233) Then
                                                                                                                            ' Stage 6 goes over table 24 again, for rows keyed
                                                                                                                            ' by column 1 or column 2 of the stage 5 row.
                                                                                                                            For i1 = 0 To vNumPozicIgrok24 - 1
                                                                                                                                ' Stage 6 rescans table 24. The row accepted in
                                                                                                                                ' stage 4 can therefore be matched again if its key
                                                                                                                                ' is vPok12 or vPok13.
                                                                                                                                vPok4 = vPozicIgrok24(i1, 0)
                                                                                                                                Select Case vPok4
                                                                                                                                    ' Example: vPok12 = 3 and vPok13 = 8 accept table 24
                                                                                                                                    ' rows keyed 3 or 8.
                                                                                                                                    Case vPok12, vPok13
                                                                                                                                        ' In stage 6, columns 1, 4 and 5 all go through the
                                                                                                                                        ' plain check. Stage 4 checks only column 1, and
                                                                                                                                        ' with the _2 variant.
                                                                                                                                        vPok21 = vPozicIgrok24(i1, 1)
                                                                                                                                        vPok22 = vPozicIgrok24(i1, 4)
                                                                                                                                        vPok23 = vPozicIgrok24(i1, 5)
                                                                                                                                        ' Columns 2 and 3 (vPok333 and vPok43) are the
                                                                                                                                        ' values compared against the four column values
                                                                                                                                        ' collected earlier.
                                                                                                                                        vPok333 = vPozicIgrok24(i1, 2)
                                                                                                                                        vPok43 = vPozicIgrok24(i1, 3)
                                                                                                                                        ' vPok433 equals the matched key.
                                                                                                                                        vPok433 = vPozicIgrok24(i1, 0)

                                                                                                                                        ' Columns 2 and 3 of this row must each differ from
                                                                                                                                        ' all four values collected earlier: v0303, v0403,
                                                                                                                                        ' vPok44 and v4. Columns 1, 4 and 5 must pass the
                                                                                                                                        ' plain check. Because And does not short-circuit,
                                                                                                                                        ' all three f2 calls run whatever the comparisons
                                                                                                                                        ' give.
                                                                                                                                        If v0303 <> vPok333 And v0303 <> vPok43 And v0403 <> vPok333 And v0403 <> vPok43 And vPok44 <> vPok333 And vPok44 <> vPok43 And v4 <> vPok333 And v4 <> vPok43 And Not f2.fAdvantage_loss(vPok21) And Not f2.fAdvantage_loss(vPok22) And Not f2.fAdvantage_loss(vPok23) Then
                                                                                                                                            ' Example for the guarding test: v0303 = 6, v0403 =
                                                                                                                                            ' 9, vPok44 = 4 and v4 = 2. A row whose columns 2
                                                                                                                                            ' and 3 are 5 and 7 passes all eight comparisons. A
                                                                                                                                            ' row with 5 and 9 fails on v0403 <> vPok43.
                                                                                                                                            vFlag4 = 0
                                                                                                                                            ' vPok23322 is whichever of vPok12 and vPok13 was
                                                                                                                                            ' not matched. vPok12 is tried first when the two
                                                                                                                                            ' are equal.
                                                                                                                                            If vFlag4 = 0 Then
                                                                                                                                                ' Example: vPok12 = 3, vPok13 = 8 and matched key 3
                                                                                                                                                ' give vPok23322 = 8, and the second branch is
                                                                                                                                                ' skipped.
                                                                                                                                                If vPok4 = vPok12 Then
                                                                                                                                                    vPok23322 = vPok13
                                                                                                                                                    vFlag4 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' This branch runs only when the key was not vPok12.
                                                                                                                                            ' It then equals vPok13, so vPok23322 takes vPok12.
                                                                                                                                            If vFlag4 = 0 Then
                                                                                                                                                If vPok4 = vPok13 Then
                                                                                                                                                    vPok23322 = vPok12
                                                                                                                                                    vFlag4 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' vFlag4 is 1 on every path here. The final gate is
                                                                                                                                            ' the check on vPok23322, the stage 5 key that did
                                                                                                                                            ' not link stage 6.
                                                                                                                                            If vFlag4 = 1 Then
                                                                                                                                                ' This is the last check. If it passes, the whole
                                                                                                                                                ' chain from table 20 down to this row is accepted.
                                                                                                                                                If Not f2.fAdvantage_loss(vPok23322) Then

                                                                                                                                                    ' Only the table 20 key is stored. The Exit Sub
                                                                                                                                                    ' below ends every loop level, so no later row can
                                                                                                                                                    ' replace it.
                                                                                                                                                    vPozicIgrok = v01
                                                                                                                                                    ' vFlag3 is set only together with vPozicIgrok. When
                                                                                                                                                    ' no chain is found, the loops end without writing
                                                                                                                                                    ' either field, so both keep the values they had
                                                                                                                                                    ' before the call.
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    ' Exit Sub leaves from the sixth loop level at once.
                                                                                                                                                    ' The opponent branch below is not reached, and with
                                                                                                                                                    ' n = 2 it would be skipped anyway.
                                                                                                                                                    Exit Sub

                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                End Select
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            ' Table 15 rows keyed by neither vPok2 nor vPok3 are
                                                                                                            ' skipped here. Rows that match but fail a test also
                                                                                                            ' move on to the next m, and that is how the search
                                                                                                            ' backtracks.
                                                                                                            Case Else

                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    ' Table 24 rows keyed by none of the three keys are
                                                                                    ' skipped. When stage 5 finds no chain for a row,
                                                                                    ' the loop goes on to the next table 24 row under
                                                                                    ' the same table 12 row.
                                                                                    Case Else

                                                                                End Select
                                                                            Next
                                                                        End If
                                                                    End If
                                                                End If
                                                            ' Table 12 rows keyed by neither v03 nor v0301 land
                                                            ' here. After the last j, control returns to the
                                                            ' next table 15 row of stage 2.
                                                            Case Else

                                                        End Select
                                                    Next
                                                End If
                                            End If
                                        End If
                                    ' Table 15 rows with a key other than v01 do nothing. When
                                    ' every k is used up, stage 1 moves to its next table 20 row,
                                    ' so combinations are tried in row order until one chain
                                    ' passes.
                                    Case Else

                                End Select
                            Next
                        End If
                    End If
                Next
            End If

        End If

        ' Opponent side. It has the same six-stage structure and rules as the player side, run on
        ' the Protivnik tables with the f2.fAdvantage_prize_4Z checks in place of
        ' f2.fAdvantage_loss. Both branches can run only if n were both 1 and 2, so at most one
        ' runs per call.
        If n = 1 Then

            ' The search runs only when Protivnik is "0".
            If Protivnik = "0" Then
                ' Stage 1 goes over table 20 of the opponent. The first full chain found wins, in
                ' row order.
                For i = 0 To vNumPozicProtivnik20 - 1
                    ' The opponent chain reads the same columns as the player side. Column 0 is
                    ' the link key and the stored result, and column 1 is checked below.
                    v01 = vPozicProtivnik20(i, 0)
                    v02 = vPozicProtivnik20(i, 1)
                    v04 = vPozicProtivnik20(i, 3)
                    v2001 = vPozicProtivnik20(i, 4)
                    ' Opponent table 20 rows need at least six columns for this read to succeed.
                    v2002 = vPozicProtivnik20(i, 5)
                    ' A table 20 row whose column 1 fails f2.fAdvantage_prize_4Z is dropped before
                    ' any deeper scan.
                    If Not f2.fAdvantage_prize_4Z(v02) Then
                        ' This is a constant True, so stage 2 follows for every table 20 row whose
                        ' column 1 passes.
                        If True Then
                            ' Stage 2 takes the opponent's table 15 rows keyed by v01.
                            For k = 0 To vNumPozicProtivnik15 - 1
                                ' Column 0 of each opponent table 15 row goes into vPok4 for the
                                ' match on v01. It overwrites whatever an inner loop of an earlier
                                ' row left there.
                                vPok4 = vPozicProtivnik15(k, 0)
                                Select Case vPok4
                                    ' Only exact equality with v01 matches. If several rows share
                                    ' key v01, each one is tried in order.
                                    Case v01
                                        ' v0101 equals v01 because of the Case match.
                                        v0101 = vPozicProtivnik15(k, 0)
                                        ' v03 and v0301 (columns 1 and 2) are the two keys that
                                        ' stage 3 searches for in opponent table 12.
                                        v03 = vPozicProtivnik15(k, 1)
                                        v0301 = vPozicProtivnik15(k, 2)
                                        v1501 = vPozicProtivnik15(k, 6)
                                        v1502 = vPozicProtivnik15(k, 7)
                                        ' v4 (column 3) is the first of the four values in the
                                        ' distinctness rule of stages 5 and 6. Reading column 7
                                        ' above needs rows of at least eight columns.
                                        v4 = vPozicProtivnik15(k, 3)
                                        ' Both columns 6 and 7 must pass f2.fAdvantage_prize_4Z.
                                        ' Both calls run whatever the first one gives, because And
                                        ' evaluates both sides.
                                        If Not f2.fAdvantage_prize_4Z(v1501) And Not f2.fAdvantage_prize_4Z(v1502) Then
                                            ' The two constant True conditions always pass, so
                                            ' stage 3 depends only on the check above.
                                            If True Then
                                                If True Then
                                                    ' Stage 3 takes the opponent's table 12 rows keyed
                                                    ' by v03 or v0301.
                                                    For j = 0 To vNumPozicProtivnik12 - 1
                                                        ' Every opponent table 12 row is scanned for each
                                                        ' accepted table 15 row.
                                                        vPok4 = vPozicProtivnik12(j, 0)
                                                        Select Case vPok4
                                                            ' Example: v03 = 4 and v0301 = 7 accept opponent
                                                            ' table 12 rows keyed 4 or 7.
                                                            Case v03, v0301
                                                                ' v0102 equals the matched key, so it is one of v03
                                                                ' and v0301.
                                                                v0102 = vPozicProtivnik12(j, 0)
                                                                v05 = vPozicProtivnik12(j, 1)
                                                                v0302 = vPozicProtivnik12(j, 2)
                                                                v06 = vPozicProtivnik12(j, 3)
                                                                ' Columns 4 and 5 (v1201 and v1202) are the two
                                                                ' values checked in the next line.
                                                                v1201 = vPozicProtivnik12(j, 4)
                                                                v1202 = vPozicProtivnik12(j, 5)
                                                                ' A row passes only when neither column 4 nor column
                                                                ' 5 fails f2.fAdvantage_prize_4Z.
                                                                If Not f2.fAdvantage_prize_4Z(v1201) And Not f2.fAdvantage_prize_4Z(v1202) Then
                                                                    ' vFlag1 always ends as 1 because of the Case match.
                                                                    ' v001 is the key that was not matched.
                                                                    vFlag1 = 0
                                                                    ' The first test always passes because vFlag1 was
                                                                    ' just reset, so the matched key is compared with
                                                                    ' v03 first.
                                                                    If vFlag1 = 0 Then
                                                                        If vPok4 = v03 Then
                                                                            ' Example: v03 = 4, v0301 = 7 and matched key 4 give
                                                                            ' v001 = 7.
                                                                            v001 = v0301
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    ' This branch is reached only when the key was not
                                                                    ' v03. It then equals v0301, so v001 takes v03.
                                                                    If vFlag1 = 0 Then
                                                                        If vPok4 = v0301 Then
                                                                            v001 = v03
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    ' Each of the two table 15 keys is now used once:
                                                                    ' one linked this table 12 row, and v001 is checked
                                                                    ' next.
                                                                    If vFlag1 = 1 Then
                                                                        ' If the leftover key fails here, this table 12 row
                                                                        ' is dropped and stage 3 moves to its next j.
                                                                        If Not f2.fAdvantage_prize_4Z(v001) Then
                                                                            ' Stage 4 takes the opponent's table 24 rows keyed
                                                                            ' by v0102, v0302 or v06.
                                                                            For l = 0 To vNumPozicProtivnik24 - 1
                                                                                ' Stage 4 scans the whole opponent table 24 for each
                                                                                ' accepted table 12 row.
                                                                                vPok4 = vPozicProtivnik24(l, 0)
                                                                                Select Case vPok4
                                                                                    ' The matched key may be v0102 itself, which is the
                                                                                    ' same key that linked stage 3.
                                                                                    Case v0102, v0302, v06
                                                                                        ' Column 1 is tested below with the _2 variant.
                                                                                        ' Columns 2 and 3 (v0303 and v0403) feed the
                                                                                        ' distinctness tests of stages 5 and 6.
                                                                                        v0103 = vPozicProtivnik24(l, 1)
                                                                                        v0105 = vPozicProtivnik24(l, 4)
                                                                                        v0106 = vPozicProtivnik24(l, 5)
                                                                                        v0303 = vPozicProtivnik24(l, 2)
                                                                                        v0403 = vPozicProtivnik24(l, 3)
                                                                                        ' v0104 equals the matched key.
                                                                                        v0104 = vPozicProtivnik24(l, 0)

                                                                                        ' Column 1 is checked with the _2 variant, as on the
                                                                                        ' player side.
                                                                                        If Not f2.fAdvantage_prize_4Z_2(v0103) Then
                                                                                            ' vPok2 and vPok3 are the two keys of the triple
                                                                                            ' that did not match. If keys are equal, the earlier
                                                                                            ' branch wins.
                                                                                            vFlag2 = 0
                                                                                            ' Example: (v0102, v0302, v06) = (5, 9, 12) with
                                                                                            ' matched key 5 gives vPok2 = 9 and vPok3 = 12.
                                                                                            If vFlag2 = 0 Then
                                                                                                If vPok4 = v0102 Then
                                                                                                    vPok2 = v0302 : vPok3 = v06
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This branch runs only when the key was not v0102.
                                                                                            ' The flag keeps a result set by an earlier branch
                                                                                            ' from being overwritten.
                                                                                            If vFlag2 = 0 Then
                                                                                                If vPok4 = v0302 Then
                                                                                                    vPok2 = v0102 : vPok3 = v06
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This branch runs only when the key matched neither
                                                                                            ' v0102 nor v0302, so it equals v06. Example: (2, 6,
                                                                                            ' 11) with key 11 gives vPok2 = 2 and vPok3 = 6.
                                                                                            If vFlag2 = 0 Then
                                                                                                If vPok4 = v06 Then
                                                                                                    vPok2 = v0102 : vPok3 = v0302
                                                                                                    vFlag2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' vFlag2 is 1 on every path here. Stage 5 therefore
                                                                                            ' runs for each opponent table 24 row that passes
                                                                                            ' the column 1 check.
                                                                                            If vFlag2 = 1 Then
                                                                                                If True Then
                                                                                                    ' Stage 5 goes over the opponent's table 15 again,
                                                                                                    ' for the leftover keys.
                                                                                                    For m = 0 To vNumPozicProtivnik15 - 1
                                                                                                        ' The rescan of opponent table 15 can match the
                                                                                                        ' stage 2 row again when its key is vPok2 or vPok3.
                                                                                                        vPok4 = vPozicProtivnik15(m, 0)
                                                                                                        Select Case vPok4
                                                                                                            ' Example: vPok2 = 9 and vPok3 = 12 accept opponent
                                                                                                            ' table 15 rows keyed 9 or 12.
                                                                                                            Case vPok2, vPok3
                                                                                                                vPok11 = vPozicProtivnik15(m, 0)
                                                                                                                ' vPok12 and vPok13 (columns 1 and 2) are the two
                                                                                                                ' keys that stage 6 looks for.
                                                                                                                vPok12 = vPozicProtivnik15(m, 1)
                                                                                                                vPok13 = vPozicProtivnik15(m, 2)
                                                                                                                vPok1501 = vPozicProtivnik15(m, 6)
                                                                                                                vPok1502 = vPozicProtivnik15(m, 7)
                                                                                                                ' vPok44 is column 3 of this row. It is compared in
                                                                                                                ' the guarding test and again in stage 6.
                                                                                                                vPok44 = vPozicProtivnik15(m, 3)

                                                                                                                ' vPok44 must differ from v4, v0303 and v0403.
                                                                                                                ' Columns 6 and 7 use the _2 variant.
                                                                                                                If v4 <> vPok44 And v0303 <> vPok44 And v0403 <> vPok44 And Not f2.fAdvantage_prize_4Z_2(vPok1501) And Not f2.fAdvantage_prize_4Z_2(vPok1502) Then
                                                                                                                    ' Example for the guarding test: v4 = 3, v0303 = 8,
                                                                                                                    ' v0403 = 10 and vPok44 = 10 fails on v0403. vPok44
                                                                                                                    ' = 1 passes the comparisons, and the result then
                                                                                                                    ' depends on the two _2 checks.
                                                                                                                    vFlag30 = 0
                                                                                                                    If vFlag30 = 0 Then
                                                                                                                        ' Example: vPok2 = 9, vPok3 = 12 and matched key 9
                                                                                                                        ' give vPok233 = 12.
                                                                                                                        If vPok4 = vPok2 Then
                                                                                                                            vPok233 = vPok3
                                                                                                                            vFlag30 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' This branch runs only when the key was not vPok2.
                                                                                                                    ' If vPok2 and vPok3 are equal, the first branch has
                                                                                                                    ' already set vPok233 to vPok3.
                                                                                                                    If vFlag30 = 0 Then
                                                                                                                        If vPok4 = vPok3 Then
                                                                                                                            vPok233 = vPok2
                                                                                                                            vFlag30 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' vFlag30 is 1 on every path here, so the gate
                                                                                                                    ' before stage 6 is the check on vPok233.
                                                                                                                    If vFlag30 = 1 Then
                                                                                                                        ' If the leftover key fails this check, the next m
                                                                                                                        ' in stage 5 is tried.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(vPok233) Then
                                                                                                                            ' Stage 6 goes over the opponent's table 24 again,
                                                                                                                            ' for rows keyed by vPok12 or vPok13.
                                                                                                                            For i1 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                ' Stage 6 rescans opponent table 24, so the stage 4
                                                                                                                                ' row can be matched again.
                                                                                                                                vPok4 = vPozicProtivnik24(i1, 0)
                                                                                                                                Select Case vPok4
                                                                                                                                    ' Example: vPok12 = 3 and vPok13 = 8 accept opponent
                                                                                                                                    ' table 24 rows keyed 3 or 8.
                                                                                                                                    Case vPok12, vPok13
                                                                                                                                        ' Columns 1, 4 and 5 of this row are all checked
                                                                                                                                        ' with the plain f2.fAdvantage_prize_4Z, not the _2
                                                                                                                                        ' variant.
                                                                                                                                        vPok21 = vPozicProtivnik24(i1, 1)
                                                                                                                                        vPok22 = vPozicProtivnik24(i1, 4)
                                                                                                                                        vPok23 = vPozicProtivnik24(i1, 5)
                                                                                                                                        ' Columns 2 and 3 (vPok333 and vPok43) are compared
                                                                                                                                        ' against v0303, v0403, vPok44 and v4.
                                                                                                                                        vPok333 = vPozicProtivnik24(i1, 2)
                                                                                                                                        vPok43 = vPozicProtivnik24(i1, 3)
                                                                                                                                        ' vPok433 equals the matched key.
                                                                                                                                        vPok433 = vPozicProtivnik24(i1, 0)

                                                                                                                                        ' Columns 2 and 3 must each differ from v0303,
                                                                                                                                        ' v0403, vPok44 and v4. Columns 1, 4 and 5 must pass
                                                                                                                                        ' the plain check.
                                                                                                                                        If v0303 <> vPok333 And v0303 <> vPok43 And v0403 <> vPok333 And v0403 <> vPok43 And vPok44 <> vPok333 And vPok44 <> vPok43 And v4 <> vPok333 And v4 <> vPok43 And Not f2.fAdvantage_prize_4Z(vPok21) And Not f2.fAdvantage_prize_4Z(vPok22) And Not f2.fAdvantage_prize_4Z(vPok23) Then
                                                                                                                                            ' Example for the guarding test: v0303 = 8, v0403 =
                                                                                                                                            ' 10, vPok44 = 1 and v4 = 3. A row whose columns 2
                                                                                                                                            ' and 3 are 4 and 3 fails on v4 <> vPok43. A row
                                                                                                                                            ' with 4 and 5 passes all eight comparisons.
                                                                                                                                            vFlag4 = 0
                                                                                                                                            If vFlag4 = 0 Then
                                                                                                                                                ' Example: vPok12 = 3, vPok13 = 8 and matched key 8
                                                                                                                                                ' skip this branch. The next branch then sets
                                                                                                                                                ' vPok23322 = 3.
                                                                                                                                                If vPok4 = vPok12 Then
                                                                                                                                                    vPok23322 = vPok13
                                                                                                                                                    vFlag4 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' This branch runs only when the key was not vPok12,
                                                                                                                                            ' so vPok23322 takes vPok12.
                                                                                                                                            If vFlag4 = 0 Then
                                                                                                                                                If vPok4 = vPok13 Then
                                                                                                                                                    vPok23322 = vPok12
                                                                                                                                                    vFlag4 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' vFlag4 is 1 on every path, so the final check on
                                                                                                                                            ' vPok23322 alone decides acceptance.
                                                                                                                                            If vFlag4 = 1 Then
                                                                                                                                                ' This is the last check on the leftover of vPok12
                                                                                                                                                ' and vPok13.
                                                                                                                                                If Not f2.fAdvantage_prize_4Z(vPok23322) Then

                                                                                                                                                    ' As on the player side, only the table 20 key and
                                                                                                                                                    ' the flag are set before the method returns.
                                                                                                                                                    vPozicIgrok = v01
                                                                                                                                                    ' The opponent branch stores its start key in
                                                                                                                                                    ' vPozicIgrok, the same field the player branch
                                                                                                                                                    ' writes, and sets vFlag3. Which side produced the
                                                                                                                                                    ' result is known only from the n passed in.
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    ' Exit Sub ends all six opponent loops at once, so
                                                                                                                                                    ' no later row is tried.
                                                                                                                                                    Exit Sub

                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                End Select
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            ' Opponent table 15 rows keyed by neither vPok2 nor
                                                                                                            ' vPok3 are skipped. A failed match also resumes
                                                                                                            ' here with the next m.
                                                                                                            Case Else

                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    ' Opponent table 24 rows outside the triple are
                                                                                    ' skipped. When stage 5 yields nothing, the next
                                                                                    ' table 24 row is tried.
                                                                                    Case Else

                                                                                End Select
                                                                            Next
                                                                        End If
                                                                    End If
                                                                End If
                                                            ' Opponent table 12 rows keyed by neither v03 nor
                                                            ' v0301 are skipped. After the last j, stage 2
                                                            ' continues with its next k.
                                                            Case Else

                                                        End Select
                                                    Next
                                                End If
                                            End If
                                        End If
                                    ' When every table 15 row is used up, stage 1 goes on to the
                                    ' next opponent table 20 row. If no row completes a chain, the
                                    ' method ends without writing any field.
                                    Case Else

                                End Select
                            Next
                        End If
                    End If
                Next
            End If
        End If


    End Sub

End Class

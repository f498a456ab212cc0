Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    ''' <summary>
    ''' Follows a fixed chain of tables, 13, 20, 27, 31, 24 and then 15, keying each step on
    ''' positions taken from the row before. It stops at the first chain where every checked
    ''' position passes. On success it stores column 0 of the matched table 20 row in
    ''' myGlobalData.vPozicIgrok and sets vFlag3 to 1. With no match, nothing is written. The
    ''' worst-case cost is the product of the table sizes: with 20 rows in each of the six tables,
    ''' that is up to 20^6 = 64,000,000 innermost passes.
    ''' </summary>
    Private Sub fCombo54(ByVal n As Integer)

        ' n selects the tables. 2 searches the vPozicIgrok tables and tests positions with
        ' fAdvantage_loss. 1 searches the vPozicProtivnik tables and tests with
        ' fAdvantage_prize_4Z. Any other value returns without touching vPozicIgrok or vFlag3.
        ' Both branches write their result into myGlobalData.vPozicIgrok.
        If n = 2 Then

            ' i10 is the outermost of six nested loops (i10, j10, k20, l20, m20, n20), and each
            ' loop scans one table. Every inner loop restarts at row 0 for each row that passes
            ' the level above, so a row deep in a later table can be examined many times during a
            ' single call.
            Dim i10 As Integer

            ' Only the first vNumPozicIgrok13 rows are scanned. A count of 0 skips the whole
            ' search and leaves vFlag3 and vPozicIgrok as they were.
            For i10 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                ' All six of these are assigned from the current table 13 row before any test
                ' reads them. A Dim inside the loop keeps its value between passes, but nothing
                ' from the previous i10 row can reach the tests below.
                Dim uStronga As Integer
                Dim uStronga11R10 As Integer
                Dim uStronga11Z10 As Integer
                Dim uStronga11R11 As Integer
                Dim uStronga11R20 As Integer
                Dim uStronga11R21 As Integer


                ' Columns 0, 3, 4 and 5 are the four positions a table 20 row may start with.
                ' Columns 8 and 9 are only tested for loss of advantage.
                uStronga = myGlobalData.vPozicIgrok13(i10, 0)
                ' Columns 3, 4 and 5 are read in this order. When the e20 ladder below drops the
                ' matched position, it keeps the rest in this order, so the three leftovers always
                ' appear in ascending column order.
                uStronga11R10 = myGlobalData.vPozicIgrok13(i10, 3)
                uStronga11Z10 = myGlobalData.vPozicIgrok13(i10, 4)
                uStronga11R11 = myGlobalData.vPozicIgrok13(i10, 5)
                ' Columns 8 and 9 take part in no later matching. They only gate the row at the
                ' first test, so a row that fails there costs its six array reads and two
                ' fAdvantage_loss calls and nothing more.
                uStronga11R20 = myGlobalData.vPozicIgrok13(i10, 8)
                uStronga11R21 = myGlobalData.vPozicIgrok13(i10, 9)

                ' A table 13 row goes on only when neither its column 8 nor its column 9 position
                ' loses the advantage. And does not short-circuit, so fAdvantage_loss is called
                ' for both positions on every row, even when the first already fails.
                If (Not myGlobalData.f2.fAdvantage_loss(uStronga11R20)) And (Not myGlobalData.f2.fAdvantage_loss(uStronga11R21)) Then
                    ' When vNumPozicIgrok20 is 0, this loop body never runs. The current table 13
                    ' row then contributes nothing, and the outer loop moves on to the next row.
                    Dim j10 As Integer

                    ' Table 20 is scanned from its first row again for every table 13 row that
                    ' passes the test above.
                    For j10 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        ' vStronga11 is written only inside the Case below. The code that stores
                        ' the result is reachable only through that same Case, so the stored move
                        ' is always the value matched for the current j10 row.
                        Dim vStronga As Integer
                        Dim vStronga11 As Integer

                        ' Only column 0 decides whether this table 20 row is considered. Column 1
                        ' is read later, and only after the Case has matched.
                        vStronga = myGlobalData.vPozicIgrok20(j10, 0)

                        ' A vPozicIgrok20 row is used only when its column 0 equals one of the
                        ' four positions in columns 0, 3, 4 and 5 of the current vPozicIgrok13
                        ' row. One table 13 row can match several table 20 rows, and each is tried
                        ' in order.
                        Select Case vStronga
                            ' The Case list is compared left to right, and the branch is entered
                            ' once whichever element equals vStronga. Example: with columns 0, 3,
                            ' 4, 5 = 7, 12, 15, 18, a table 20 row starting with 15 enters here,
                            ' and one starting with 9 is skipped.
                            Case uStronga, uStronga11R10, uStronga11Z10, uStronga11R11
                                ' vStronga11 keeps the matched position until the end of the
                                ' chain, where it becomes the stored move.
                                vStronga11 = vStronga

                                Dim vStronga20 As Integer

                                ' Column 1 is never matched against another table. It is only
                                ' tested for loss of advantage, and a row whose column 1 fails is
                                ' dropped before table 27 is touched.
                                vStronga20 = myGlobalData.vPozicIgrok20(j10, 1)

                                ' Column 1 of the table 20 row must also keep the advantage before
                                ' the table 27 scan.
                                If (Not myGlobalData.f2.fAdvantage_loss(vStronga20)) Then
                                    ' These three receive the table 13 positions left after
                                    ' vStronga is removed. The ladder below assigns them, and the
                                    ' Case guarantees that one rung fires, so they always hold
                                    ' values from the current row when the table 27 scan reads
                                    ' them.
                                    Dim uStronga10R2 As Integer
                                    Dim uStronga10Z2 As Integer
                                    Dim uStronga11R2 As Integer
                                    Dim e20 As Integer
                                    ' e20 is set back to 0 on every pass because a Dim inside a
                                    ' loop body without an initializer keeps the value it had on
                                    ' the previous pass. Without this reset, a match recorded for
                                    ' an earlier table 20 row would leave e20 at 1. All four tests
                                    ' below would then be skipped, and the three positions left
                                    ' over from the previous row would be reused.
                                    e20 = 0

                                    'v10 = v10
                                    If e20 = 0 Then
                                        ' The Case above guarantees that vStronga equals one of
                                        ' the four values, so one of these four tests always
                                        ' fires. e20 stops a later test from overwriting an
                                        ' earlier one when two of those values are equal, so the
                                        ' first test in this order wins. Each test keeps the three
                                        ' positions other than vStronga. Example: columns 0, 3, 4,
                                        ' 5 = 7, 12, 15, 18 with vStronga = 12 give uStronga10R2 =
                                        ' 7, uStronga10Z2 = 15 and uStronga11R2 = 18.
                                        If vStronga = uStronga Then
                                            ' vStronga matched column 0, so columns 3, 4 and 5 are
                                            ' kept as they stand. Example: 7, 12, 15, 18 with
                                            ' vStronga = 7 give 12, 15 and 18.
                                            uStronga10R2 = uStronga11R10
                                            uStronga10Z2 = uStronga11Z10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v10R = v10
                                    If e20 = 0 Then
                                        ' Reached only when column 0 did not match. Columns 0, 4
                                        ' and 5 are kept. Example: columns 0, 3, 4, 5 = 3, 8, 5, 6
                                        ' with vStronga = 8 give 3, 5 and 6.
                                        If vStronga = uStronga11R10 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11Z10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v10Z = v10
                                    If e20 = 0 Then
                                        ' Column 4 matched, so columns 0, 3 and 5 are kept.
                                        ' Example: 3, 8, 5, 6 with vStronga = 5 give 3, 8 and 6.
                                        If vStronga = uStronga11Z10 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11R10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v11R = v10
                                    If e20 = 0 Then
                                        ' The last rung handles column 5. Example: 3, 8, 5, 6 with
                                        ' vStronga = 6 give 3, 8 and 5. If columns 4 and 5 both
                                        ' hold 6 (3, 8, 6, 6), the column 4 rung fires first and
                                        ' the leftovers are 3, 8 and 6.
                                        If vStronga = uStronga11R11 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11R10
                                            uStronga11R2 = uStronga11Z10
                                            e20 = 1
                                        End If
                                    End If

                                    'Parovi
                                    If e20 = 1 Then
                                        ' k20 restarts from 0 for every table 20 row that reaches
                                        ' this point. Table 27 is therefore rescanned once for
                                        ' each surviving pair of table 13 and table 20 rows.
                                        Dim k20 As Integer

                                        ' When vNumPozicIgrok27 is 0, no chain can complete for
                                        ' this table 20 row, and control falls through to the next
                                        ' j10.
                                        For k20 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                            ' These hold one table 27 row. Column 0 selects the
                                            ' row. Columns 1 and 2 are carried down to the o10
                                            ' pairing several loops deeper, and no inner loop
                                            ' writes them, so they stay fixed for the rest of this
                                            ' k20 pass.
                                            Dim qStronga As Integer
                                            Dim qStronga11R40 As Integer
                                            Dim qStronga11R41 As Integer
                                            Dim qStronga11R42 As Integer
                                            Dim qStronga11R43 As Integer
                                            Dim qStronga11R44 As Integer

                                            ' Only column 0 is read before the Case, so a
                                            ' non-matching table 27 row costs one array read.
                                            qStronga = myGlobalData.vPozicIgrok27(k20, 0)

                                            ' Column 0 of a vPozicIgrok27 row must be one of the
                                            ' three positions left over from table 13. Columns 1
                                            ' and 2 of that row are used later in the o10 tests,
                                            ' and column 0 again in the r10 tests.
                                            Select Case qStronga
                                                ' Example: leftovers 7, 15 and 18 accept table 27
                                                ' rows starting with 7, 15 or 18. A row starting
                                                ' with 12, the value already used for table 20, is
                                                ' rejected unless 12 also appears among the
                                                ' leftovers.
                                                Case uStronga10R2, uStronga10Z2, uStronga11R2

                                                    ' Column 0 is read again here, so qStronga11R40
                                                    ' always equals qStronga. The r10 tests at the end
                                                    ' of the chain compare against this value.
                                                    qStronga11R40 = myGlobalData.vPozicIgrok27(k20, 0)
                                                    ' Columns 1 and 2 are read here but compared only in
                                                    ' the o10 ladder, after the table 31 and table 24
                                                    ' steps. Changing which columns are read here
                                                    ' changes that pairing test far below.
                                                    qStronga11R41 = myGlobalData.vPozicIgrok27(k20, 1)
                                                    qStronga11R42 = myGlobalData.vPozicIgrok27(k20, 2)
                                                    qStronga11R43 = myGlobalData.vPozicIgrok27(k20, 3)
                                                    qStronga11R44 = myGlobalData.vPozicIgrok27(k20, 4)
                                                    ' The condition is constant, so this block always
                                                    ' runs. It only groups the Dim statements that
                                                    ' follow.
                                                    If True Then

                                                        ' These two receive the leftovers once qStronga is
                                                        ' removed, and are then matched against column 0 of
                                                        ' table 31 rows.
                                                        Dim uStronga10R3 As Integer
                                                        Dim uStronga10Z3 As Integer
                                                        Dim e2 As Integer
                                                        ' Cleared on every table 27 row for the same reason
                                                        ' e20 is cleared above. A 1 kept from an earlier k20
                                                        ' pass would otherwise block all three rungs and
                                                        ' reuse that pass's leftovers.
                                                        e2 = 0

                                                        'v10 = v10R2
                                                        If e2 = 0 Then
                                                            ' The same pattern with three values. The position
                                                            ' matched by qStronga is dropped, and the other two
                                                            ' become uStronga10R3 and uStronga10Z3 in their
                                                            ' original order. Example: uStronga10R2,
                                                            ' uStronga10Z2, uStronga11R2 = 7, 15, 18 with
                                                            ' qStronga = 15 give uStronga10R3 = 7 and
                                                            ' uStronga10Z3 = 18.
                                                            If qStronga = uStronga10R2 Then
                                                                ' qStronga matched the first leftover, so the second
                                                                ' and third move up. Example: 3, 8, 6 with qStronga
                                                                ' = 3 give 8 and 6.
                                                                uStronga10R3 = uStronga10Z2
                                                                uStronga10Z3 = uStronga11R2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'v10 = v10Z2
                                                        If e2 = 0 Then
                                                            If qStronga = uStronga10Z2 Then
                                                                ' qStronga matched the second leftover. Example: 3,
                                                                ' 8, 6 with qStronga = 8 give 3 and 6.
                                                                uStronga10R3 = uStronga10R2
                                                                uStronga10Z3 = uStronga11R2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'v10 = v11
                                                        If e2 = 0 Then
                                                            ' Reached only when the first two rungs failed. The
                                                            ' Case above guarantees a match, so one of the three
                                                            ' rungs always sets e2 to 1. Example: 3, 8, 6 with
                                                            ' qStronga = 6 give 3 and 8.
                                                            If qStronga = uStronga11R2 Then
                                                                uStronga10R3 = uStronga10R2
                                                                uStronga10Z3 = uStronga10Z2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'Trapez
                                                        If e2 = 1 Then

                                                            Dim l20 As Integer

                                                            ' l20 restarts at 0 for every table 27 row that
                                                            ' passes, so table 31 is rescanned for each
                                                            ' surviving combination of table 13, 20 and 27 rows.
                                                            For l20 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                                                                Dim rStronga As Integer

                                                                ' Column 0 alone is read first. Columns 1 to 4 are
                                                                ' read only after it matches.
                                                                rStronga = myGlobalData.vPozicIgrok31(l20, 0)

                                                                ' A vPozicIgrok31 row is used only when its column 0
                                                                ' is one of the two positions left after the table
                                                                ' 27 step. Columns 1, 2 and 3 of that row drive the
                                                                ' table 24 scan.
                                                                Select Case rStronga
                                                                    ' Example: leftovers 7 and 18 accept table 31 rows
                                                                    ' starting with 7 or 18.
                                                                    Case uStronga10R3, uStronga10Z3
                                                                        ' rStronga51, rStronga52 and rStronga53 (columns 1,
                                                                        ' 2 and 3) are the allowed starts for a table 24
                                                                        ' row. The p10 ladder also reduces them to the pair
                                                                        ' that is linked to table 27.
                                                                        Dim rStronga50 As Integer
                                                                        Dim rStronga51 As Integer
                                                                        Dim rStronga52 As Integer
                                                                        Dim rStronga53 As Integer
                                                                        Dim rStronga54 As Integer

                                                                        rStronga50 = myGlobalData.vPozicIgrok31(l20, 0)
                                                                        rStronga51 = myGlobalData.vPozicIgrok31(l20, 1)
                                                                        rStronga52 = myGlobalData.vPozicIgrok31(l20, 2)
                                                                        rStronga53 = myGlobalData.vPozicIgrok31(l20, 3)
                                                                        rStronga54 = myGlobalData.vPozicIgrok31(l20, 4)

                                                                        ' Constant condition: the block always runs and only
                                                                        ' scopes the declarations below.
                                                                        If True Then

                                                                            Dim uStronga10Z4 As Integer
                                                                            Dim e1 As Integer
                                                                            ' Cleared for each table 31 row. Otherwise e1 keeps
                                                                            ' a 1 from the previous l20 pass, both rungs are
                                                                            ' skipped, and uStronga10Z4 keeps that earlier row's
                                                                            ' value.
                                                                            e1 = 0

                                                                            'v10 = v10R3
                                                                            If e1 = 0 Then
                                                                                ' The position that did not match rStronga becomes
                                                                                ' uStronga10Z4. It must keep the advantage before
                                                                                ' the table 24 scan starts. Example: uStronga10R3 =
                                                                                ' 7 and uStronga10Z3 = 18 with rStronga = 18 give
                                                                                ' uStronga10Z4 = 7.
                                                                                If rStronga = uStronga10R3 Then
                                                                                    ' rStronga matched the first of the two leftovers,
                                                                                    ' so the other is kept. Example: 7 and 18 with
                                                                                    ' rStronga = 7 give uStronga10Z4 = 18.
                                                                                    uStronga10Z4 = uStronga10Z3
                                                                                    e1 = 1
                                                                                End If
                                                                            End If

                                                                            'v10 = v10Z3
                                                                            If e1 = 0 Then
                                                                                If rStronga = uStronga10Z3 Then
                                                                                    ' Reached only when the first rung failed. If both
                                                                                    ' leftovers are equal, the first rung has already
                                                                                    ' fired, and uStronga10Z4 equals that same value.
                                                                                    uStronga10Z4 = uStronga10R3
                                                                                    e1 = 1
                                                                                End If
                                                                            End If

                                                                            'Edinica
                                                                            If e1 = 1 Then
                                                                                ' Checked once per table 31 row, before the m20
                                                                                ' loop, so a failing uStronga10Z4 skips the whole
                                                                                ' table 24 scan for that row.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(uStronga10Z4) Then
                                                                                    Dim m20 As Integer

                                                                                    ' m20 restarts at 0 for each table 31 row whose
                                                                                    ' leftover passes. Every qualifying table 24 row is
                                                                                    ' tried in order until a chain completes or the
                                                                                    ' table ends.
                                                                                    For m20 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                                                                        ' A Dim with an initializer runs its assignment on
                                                                                        ' every pass, so universalStronga always holds
                                                                                        ' column 0 of the current table 24 row.
                                                                                        Dim universalStronga = myGlobalData.vPozicIgrok24(m20, 0)

                                                                                        ' A vPozicIgrok24 row qualifies only when its column
                                                                                        ' 0 is one of columns 1, 2 or 3 of the current
                                                                                        ' vPozicIgrok31 row.
                                                                                        Select Case universalStronga
                                                                                            ' Example: a table 31 row with columns 1, 2, 3 = 4,
                                                                                            ' 9, 11 accepts table 24 rows starting with 4, 9 or
                                                                                            ' 11.
                                                                                            Case rStronga51, rStronga52, rStronga53
                                                                                                'v11Z5

                                                                                                Dim uStronga111 As Integer
                                                                                                Dim uStronga111R10 As Integer
                                                                                                Dim uStronga11R31 As Integer
                                                                                                Dim uStronga11R50 As Integer
                                                                                                Dim uStronga11R40 As Integer
                                                                                                Dim uStronga11R30 As Integer
                                                                                                Dim uStronga11R3 As Integer

                                                                                                ' Column 0 is read twice, into uStronga111 and
                                                                                                ' uStronga11R3. uStronga111 is the value the table
                                                                                                ' 15 scan matches on. Columns 1, 4 and 5 are the
                                                                                                ' ones tested just below.
                                                                                                uStronga111 = universalStronga
                                                                                                uStronga111R10 = myGlobalData.vPozicIgrok24(m20, 1)
                                                                                                uStronga11R31 = myGlobalData.vPozicIgrok24(m20, 4)
                                                                                                uStronga11R50 = myGlobalData.vPozicIgrok24(m20, 5)
                                                                                                uStronga11R40 = myGlobalData.vPozicIgrok24(m20, 2)
                                                                                                uStronga11R30 = myGlobalData.vPozicIgrok24(m20, 3)
                                                                                                uStronga11R3 = myGlobalData.vPozicIgrok24(m20, 0)

                                                                                                ' All three of columns 1, 4 and 5 of the table 24
                                                                                                ' row must keep the advantage. And evaluates all
                                                                                                ' three calls, even after one has failed.
                                                                                                If (Not myGlobalData.f2.fAdvantage_loss(uStronga111R10)) And (Not myGlobalData.f2.fAdvantage_loss(uStronga11R31)) And (Not myGlobalData.f2.fAdvantage_loss(uStronga11R50)) Then
                                                                                                    'Razreshenie protivorechiya v derevo Ja-Dae-dvuhstrochechnoe tozhdestvo-2
                                                                                                    Dim uStronga111R20 As Integer
                                                                                                    ' These two receive the columns of the table 31 row
                                                                                                    ' that the table 24 row did not start with.
                                                                                                    Dim uStronga111R21 As Integer
                                                                                                    Dim p10 As Integer
                                                                                                    ' Cleared for each table 24 row, so every row's pair
                                                                                                    ' is rebuilt from its own match.
                                                                                                    p10 = 0

                                                                                                    'v11 = v11R
                                                                                                    If p10 = 0 Then
                                                                                                        ' Drops the column of the table 31 row that matched
                                                                                                        ' universalStronga and keeps the other two in column
                                                                                                        ' order. Example: columns 1, 2, 3 = 4, 9, 11 with
                                                                                                        ' universalStronga = 9 give uStronga111R20 = 4 and
                                                                                                        ' uStronga111R21 = 11.
                                                                                                        If universalStronga = rStronga51 Then
                                                                                                            ' Column 1 matched, so columns 2 and 3 form the
                                                                                                            ' pair. Example: 4, 9, 11 with universalStronga = 4
                                                                                                            ' give 9 and 11.
                                                                                                            uStronga111R20 = rStronga52
                                                                                                            uStronga111R21 = rStronga53
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    'v11 = v11R2
                                                                                                    If p10 = 0 Then
                                                                                                        ' Reached only when column 1 did not match. If
                                                                                                        ' columns 1 and 2 hold the same value, the first
                                                                                                        ' rung takes it and this rung never fires for that
                                                                                                        ' value.
                                                                                                        If universalStronga = rStronga52 Then
                                                                                                            uStronga111R20 = rStronga51
                                                                                                            uStronga111R21 = rStronga53
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    'v11 = v11Z
                                                                                                    If p10 = 0 Then
                                                                                                        If universalStronga = rStronga53 Then
                                                                                                            ' Column 3 matched. Example: 4, 9, 11 with
                                                                                                            ' universalStronga = 11 give 4 and 9.
                                                                                                            uStronga111R20 = rStronga51
                                                                                                            uStronga111R21 = rStronga52
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Always true here, because the Case above
                                                                                                    ' guarantees that one of the three rungs fired.
                                                                                                    If p10 = 1 Then

                                                                                                        ' These receive the two values left over once one
                                                                                                        ' pair member is linked to a table 27 column. Both
                                                                                                        ' are then tested for advantage.
                                                                                                        Dim uStronga111Z21 As Integer
                                                                                                        Dim uStronga111Z22 As Integer
                                                                                                        Dim o10 As Integer
                                                                                                        ' Cleared for each table 24 row. Unlike the ladders
                                                                                                        ' above, this one has no Case that guarantees a
                                                                                                        ' match, so o10 can stay 0 and end the row here.
                                                                                                        o10 = 0

                                                                                                        'v3 = v2
                                                                                                        If o10 = 0 Then
                                                                                                            ' Links the pair kept from table 31 to columns 1 and
                                                                                                            ' 2 of the table 27 row chosen earlier. The tests
                                                                                                            ' run in the order (R20, column 1), (R20, column 2),
                                                                                                            ' (R21, column 1), (R21, column 2), and the first
                                                                                                            ' equality wins. uStronga111Z21 becomes the pair
                                                                                                            ' member that did not match, and uStronga111Z22 the
                                                                                                            ' table 27 column that did not match. Example: pair
                                                                                                            ' 4, 11 with columns 1, 2 = 11, 6 matches only on
                                                                                                            ' the third test, giving Z21 = 4 and Z22 = 6. If the
                                                                                                            ' two sides share no value, o10 stays 0 and this
                                                                                                            ' table 24 row is dropped.
                                                                                                            If uStronga111R20 = qStronga11R41 Then
                                                                                                                ' First rung: the first pair member equals table 27
                                                                                                                ' column 1. Example: pair 4, 11 with columns 1, 2 =
                                                                                                                ' 4, 6 give uStronga111Z21 = 11 and uStronga111Z22 =
                                                                                                                ' 6.
                                                                                                                uStronga111Z21 = uStronga111R21
                                                                                                                uStronga111Z22 = qStronga11R42
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v22
                                                                                                        If o10 = 0 Then
                                                                                                            ' Second rung: the first pair member equals column
                                                                                                            ' 2. Example: pair 4, 11 with columns 6, 4 give 11
                                                                                                            ' and 6.
                                                                                                            If uStronga111R20 = qStronga11R42 Then
                                                                                                                uStronga111Z21 = uStronga111R21
                                                                                                                uStronga111Z22 = qStronga11R41
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v4
                                                                                                        If o10 = 0 Then
                                                                                                            ' Third rung. If both pair members match, an earlier
                                                                                                            ' rung wins. Example: pair 4, 11 with columns 4, 11
                                                                                                            ' fires the first rung and gives 11 and 11.
                                                                                                            If uStronga111R21 = qStronga11R41 Then
                                                                                                                uStronga111Z21 = uStronga111R20
                                                                                                                uStronga111Z22 = qStronga11R42
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v42
                                                                                                        If o10 = 0 Then
                                                                                                            ' Fourth rung: the second pair member equals column
                                                                                                            ' 2. Example: pair 4, 11 with columns 6, 11 give
                                                                                                            ' uStronga111Z21 = 4 and uStronga111Z22 = 6.
                                                                                                            If uStronga111R21 = qStronga11R42 Then
                                                                                                                uStronga111Z21 = uStronga111R20
                                                                                                                uStronga111Z22 = qStronga11R41
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Both leftovers from the pairing must keep the
                                                                                                        ' advantage before table 15 is scanned.
                                                                                                        If o10 = 1 Then
                                                                                                            ' Checked once per table 24 row, so failing
                                                                                                            ' leftovers skip the whole table 15 scan for that
                                                                                                            ' row.
                                                                                                            If (Not myGlobalData.f2.fAdvantage_loss(uStronga111Z21)) And (Not myGlobalData.f2.fAdvantage_loss(uStronga111Z22)) Then
                                                                                                                'Vstavka
                                                                                                                Dim n20 As Integer

                                                                                                                ' Every vPozicIgrok15 row whose column 0 equals the
                                                                                                                ' table 24 position uStronga111 is tried in order.
                                                                                                                ' Several rows may match.
                                                                                                                For n20 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                                                                                    ' The initializer reruns on each pass, so
                                                                                                                    ' universalStronga2 is always column 0 of the
                                                                                                                    ' current table 15 row.
                                                                                                                    Dim universalStronga2 = myGlobalData.vPozicIgrok15(n20, 0)

                                                                                                                    ' Column 0 of table 24 is the only key for table 15.
                                                                                                                    ' With a single value to match, a plain equality
                                                                                                                    ' stands in for a Case list.
                                                                                                                    If universalStronga2 = uStronga111 Then
                                                                                                                        Dim uStronga13R0 As Integer
                                                                                                                        Dim uStronga13R1 As Integer
                                                                                                                        Dim uStronga13R2 As Integer
                                                                                                                        Dim uStronga13R3 As Integer
                                                                                                                        Dim uStronga13R4 As Integer
                                                                                                                        Dim uStronga13Z0 As Integer

                                                                                                                        uStronga13R0 = myGlobalData.vPozicIgrok15(n20, 0)
                                                                                                                        uStronga13R1 = myGlobalData.vPozicIgrok15(n20, 1)
                                                                                                                        uStronga13R2 = myGlobalData.vPozicIgrok15(n20, 2)
                                                                                                                        uStronga13R3 = myGlobalData.vPozicIgrok15(n20, 6)
                                                                                                                        uStronga13R4 = myGlobalData.vPozicIgrok15(n20, 7)
                                                                                                                        uStronga13Z0 = myGlobalData.vPozicIgrok15(n20, 3)

                                                                                                                        ' Columns 6 and 7 of the table 15 row must both keep
                                                                                                                        ' the advantage before its columns 1 and 2 are
                                                                                                                        ' linked to table 27.
                                                                                                                        If (Not myGlobalData.f2.fAdvantage_loss(uStronga13R3)) And (Not myGlobalData.f2.fAdvantage_loss(uStronga13R4)) Then
                                                                                                                            ' uStronga13Z3 takes whichever of columns 1 and 2
                                                                                                                            ' did not match. It is the last value tested before
                                                                                                                            ' the result is stored.
                                                                                                                            Dim uStronga13Z3 As Integer
                                                                                                                            Dim r10 As Integer
                                                                                                                            ' Cleared for each table 15 row, so a match on a
                                                                                                                            ' previous row cannot skip both rungs.
                                                                                                                            r10 = 0

                                                                                                                            'v13 = v5
                                                                                                                            If r10 = 0 Then
                                                                                                                                ' Closes the chain. Column 1 or column 2 of the
                                                                                                                                ' table 15 row must equal column 0 of the table 27
                                                                                                                                ' row, and the other of the two columns must keep
                                                                                                                                ' the advantage. Column 1 is tried first. Example:
                                                                                                                                ' columns 1, 2 = 15, 22 with qStronga11R40 = 15 give
                                                                                                                                ' uStronga13Z3 = 22. If neither column matches, r10
                                                                                                                                ' stays 0 and the next table 15 row is tried.
                                                                                                                                If uStronga13R1 = qStronga11R40 Then
                                                                                                                                    ' Column 1 matched. Example: columns 1, 2 = 15, 22
                                                                                                                                    ' with qStronga11R40 = 22 fail this rung and fall to
                                                                                                                                    ' the next one.
                                                                                                                                    uStronga13Z3 = uStronga13R2
                                                                                                                                    r10 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            'v13 = v52
                                                                                                                            If r10 = 0 Then
                                                                                                                                If uStronga13R2 = qStronga11R40 Then
                                                                                                                                    ' Column 2 matched, so column 1 is tested. Example:
                                                                                                                                    ' columns 22, 15 with qStronga11R40 = 15 give
                                                                                                                                    ' uStronga13Z3 = 22. When both columns equal
                                                                                                                                    ' qStronga11R40, the first rung fires and Z3 is that
                                                                                                                                    ' same value.
                                                                                                                                    uStronga13Z3 = uStronga13R1
                                                                                                                                    r10 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' r10 is 1 only when one rung fired, so uStronga13Z3
                                                                                                                            ' is known to be set from the current table 15 row.
                                                                                                                            If r10 = 1 Then
                                                                                                                                ' Full trace, with every advantage check passing.
                                                                                                                                ' Table 13 columns 0, 3, 4, 5 = 7, 12, 15, 18. A
                                                                                                                                ' table 20 row starting with 12 leaves 7, 15, 18.
                                                                                                                                ' Table 27 row 15, 4, 6 leaves 7 and 18. Table 31
                                                                                                                                ' row 18, 4, 9, 11 gives uStronga10Z4 = 7. A table
                                                                                                                                ' 24 row starting with 9 gives pair 4, 11, and the
                                                                                                                                ' first o10 rung gives 11 and 6. Table 15 row 9, 15,
                                                                                                                                ' 22 gives uStronga13Z3 = 22, and vPozicIgrok
                                                                                                                                ' becomes 12.
                                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(uStronga13Z3) Then
                                                                                                                                    ' fCombo54 itself writes shared state only on this
                                                                                                                                    ' line, the next one and their counterparts in the n
                                                                                                                                    ' = 1 branch. Every table and count is only read.
                                                                                                                                    myGlobalData.vPozicIgrok = vStronga11 '13v10
                                                                                                                                    vFlag3 = 1
                                                                                                                                    ' Return ends the whole search at the first complete
                                                                                                                                    ' chain. The row order in every table therefore
                                                                                                                                    ' decides which move is picked, and later rows of
                                                                                                                                    ' vPozicIgrok13 are never tried once one succeeds.
                                                                                                                                    ' vStronga11 is column 0 of the current
                                                                                                                                    ' vPozicIgrok20 row, so it is always one of the four
                                                                                                                                    ' positions in columns 0, 3, 4 and 5 of the current
                                                                                                                                    ' vPozicIgrok13 row.
                                                                                                                                    Return
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                        End If
                                                                                                                    End If

                                                                                                                Next n20
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next m20
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next l20
                                                        End If
                                                    End If
                                            End Select
                                        Next k20
                                    End If
                                End If
                        End Select
                    Next j10
                End If
            Next i10
        End If

        ' Runs the same search as the n = 2 branch on the vPozicProtivnik tables, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss. The flag named e1 there is uStronga3
        ' here. Column positions and test order must stay the same in both branches, so a change
        ' to one needs the same change in the other.
        If n = 1 Then

            ' This i10 is a separate variable from the one in the n = 2 branch, because each If
            ' block has its own scope. The two branches never both run in one call, since n cannot
            ' be 1 and 2 at once.
            Dim i10 As Integer

            ' When vNumPozicProtivnik13 is 0, this branch ends at once and leaves vPozicIgrok and
            ' vFlag3 unchanged.
            For i10 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' These read the same columns, 0, 3, 4, 5, 8 and 9, as the n = 2 branch. The
                ' shared search logic depends on the two layouts matching.
                Dim uStronga As Integer
                Dim uStronga11R10 As Integer
                Dim uStronga11Z10 As Integer
                Dim uStronga11R11 As Integer
                Dim uStronga11R20 As Integer
                Dim uStronga11R21 As Integer


                uStronga = myGlobalData.vPozicProtivnik13(i10, 0)
                uStronga11R10 = myGlobalData.vPozicProtivnik13(i10, 3)
                uStronga11Z10 = myGlobalData.vPozicProtivnik13(i10, 4)
                uStronga11R11 = myGlobalData.vPozicProtivnik13(i10, 5)
                uStronga11R20 = myGlobalData.vPozicProtivnik13(i10, 8)
                uStronga11R21 = myGlobalData.vPozicProtivnik13(i10, 9)

                ' In this branch a position passes when fAdvantage_prize_4Z is False for it, where
                ' the n = 2 branch uses fAdvantage_loss.
                If (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga11R20)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga11R21)) Then
                    Dim j10 As Integer

                    ' Each passing table 13 row rescans vPozicProtivnik20 from row 0, bounded by
                    ' vNumPozicProtivnik20.
                    For j10 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        Dim vStronga As Integer
                        ' vStronga11 holds the matched column 0 and becomes the stored move at the
                        ' end of the chain, exactly as in the n = 2 branch.
                        Dim vStronga11 As Integer

                        vStronga = myGlobalData.vPozicProtivnik20(j10, 0)

                        Select Case vStronga
                            ' Example: a table 13 row with columns 0, 3, 4, 5 = 2, 6, 9, 14
                            ' accepts table 20 rows starting with any of those four values.
                            Case uStronga, uStronga11R10, uStronga11Z10, uStronga11R11
                                vStronga11 = vStronga

                                Dim vStronga20 As Integer

                                vStronga20 = myGlobalData.vPozicProtivnik20(j10, 1)

                                ' Column 1 of the table 20 row passes only when
                                ' fAdvantage_prize_4Z returns False for it. Otherwise the row is
                                ' dropped before table 27.
                                If (Not myGlobalData.f2.fAdvantage_prize_4Z(vStronga20)) Then
                                    Dim uStronga10R2 As Integer
                                    Dim uStronga10Z2 As Integer
                                    Dim uStronga11R2 As Integer
                                    Dim e20 As Integer
                                    ' Reset for the same reason as e20 in the n = 2 branch: a Dim
                                    ' in the loop body keeps its value between passes. The same
                                    ' holds for e2, uStronga3, p10, o10 and r10 below, which are
                                    ' each zeroed before their tests.
                                    e20 = 0

                                    'v10 = v10
                                    If e20 = 0 Then
                                        ' Example: 2, 6, 9, 14 with vStronga = 2 leave 6, 9 and
                                        ' 14.
                                        If vStronga = uStronga Then
                                            uStronga10R2 = uStronga11R10
                                            uStronga10Z2 = uStronga11Z10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v10R = v10
                                    If e20 = 0 Then
                                        ' Example: vStronga = 6 leaves 2, 9 and 14.
                                        If vStronga = uStronga11R10 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11Z10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v10Z = v10
                                    If e20 = 0 Then
                                        ' Example: vStronga = 9 leaves 2, 6 and 14.
                                        If vStronga = uStronga11Z10 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11R10
                                            uStronga11R2 = uStronga11R11
                                            e20 = 1
                                        End If
                                    End If

                                    'v11R = v10
                                    If e20 = 0 Then
                                        ' Example: vStronga = 14 leaves 2, 6 and 9.
                                        If vStronga = uStronga11R11 Then
                                            uStronga10R2 = uStronga
                                            uStronga10Z2 = uStronga11R10
                                            uStronga11R2 = uStronga11Z10
                                            e20 = 1
                                        End If
                                    End If

                                    'Parovi
                                    If e20 = 1 Then
                                        Dim k20 As Integer

                                        ' k20 rescans vPozicProtivnik27 from row 0 for each table
                                        ' 20 row that gets here.
                                        For k20 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            Dim qStronga As Integer
                                            Dim qStronga11R40 As Integer
                                            Dim qStronga11R41 As Integer
                                            Dim qStronga11R42 As Integer
                                            Dim qStronga11R43 As Integer
                                            Dim qStronga11R44 As Integer

                                            qStronga = myGlobalData.vPozicProtivnik27(k20, 0)

                                            Select Case qStronga
                                                ' Example: leftovers 2, 9 and 14 accept table 27
                                                ' rows starting with 2, 9 or 14.
                                                Case uStronga10R2, uStronga10Z2, uStronga11R2

                                                    ' Column 0 is read a second time into qStronga11R40,
                                                    ' which the r10 rungs compare at the end. Columns 1
                                                    ' and 2 feed the o10 pairing.
                                                    qStronga11R40 = myGlobalData.vPozicProtivnik27(k20, 0)
                                                    qStronga11R41 = myGlobalData.vPozicProtivnik27(k20, 1)
                                                    qStronga11R42 = myGlobalData.vPozicProtivnik27(k20, 2)
                                                    qStronga11R43 = myGlobalData.vPozicProtivnik27(k20, 3)
                                                    qStronga11R44 = myGlobalData.vPozicProtivnik27(k20, 4)
                                                    ' Constant condition: the block always runs and only
                                                    ' scopes the declarations.
                                                    If True Then

                                                        Dim uStronga10R3 As Integer
                                                        Dim uStronga10Z3 As Integer
                                                        Dim e2 As Integer
                                                        e2 = 0

                                                        'v10 = v10R2
                                                        If e2 = 0 Then
                                                            ' Example: leftovers 2, 9, 14 with qStronga = 2 give
                                                            ' 9 and 14.
                                                            If qStronga = uStronga10R2 Then
                                                                uStronga10R3 = uStronga10Z2
                                                                uStronga10Z3 = uStronga11R2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'v10 = v10Z2
                                                        If e2 = 0 Then
                                                            ' Example: qStronga = 9 gives 2 and 14.
                                                            If qStronga = uStronga10Z2 Then
                                                                uStronga10R3 = uStronga10R2
                                                                uStronga10Z3 = uStronga11R2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'v10 = v11
                                                        If e2 = 0 Then
                                                            ' Example: qStronga = 14 gives 2 and 9. The Case
                                                            ' above guarantees that one of these three rungs
                                                            ' fires.
                                                            If qStronga = uStronga11R2 Then
                                                                uStronga10R3 = uStronga10R2
                                                                uStronga10Z3 = uStronga10Z2
                                                                e2 = 1
                                                            End If
                                                        End If

                                                        'Trapez
                                                        If e2 = 1 Then

                                                            Dim l20 As Integer

                                                            ' l20 rescans vPozicProtivnik31 from row 0 for each
                                                            ' table 27 row that got this far.
                                                            For l20 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                                                                Dim rStronga As Integer

                                                                rStronga = myGlobalData.vPozicProtivnik31(l20, 0)

                                                                Select Case rStronga
                                                                    ' Example: leftovers 2 and 14 accept table 31 rows
                                                                    ' starting with 2 or 14.
                                                                    Case uStronga10R3, uStronga10Z3
                                                                        Dim rStronga50 As Integer
                                                                        Dim rStronga51 As Integer
                                                                        Dim rStronga52 As Integer
                                                                        Dim rStronga53 As Integer
                                                                        Dim rStronga54 As Integer

                                                                        ' Only columns 1, 2 and 3 of this row matter further
                                                                        ' on. They are the allowed starts for a table 24 row
                                                                        ' and the source of the pair built by p10.
                                                                        rStronga50 = myGlobalData.vPozicProtivnik31(l20, 0)
                                                                        rStronga51 = myGlobalData.vPozicProtivnik31(l20, 1)
                                                                        rStronga52 = myGlobalData.vPozicProtivnik31(l20, 2)
                                                                        rStronga53 = myGlobalData.vPozicProtivnik31(l20, 3)
                                                                        rStronga54 = myGlobalData.vPozicProtivnik31(l20, 4)

                                                                        ' Constant condition: the block always runs.
                                                                        If True Then

                                                                            Dim uStronga10Z4 As Integer
                                                                            Dim uStronga3 As Integer
                                                                            ' uStronga3 plays the role of e1 in the n = 2
                                                                            ' branch. It must be 0 before the two tests, or a
                                                                            ' match from an earlier pass of l20 would skip them.
                                                                            uStronga3 = 0

                                                                            'v10 = v10R3
                                                                            If uStronga3 = 0 Then
                                                                                ' Example: leftovers 2 and 14 with rStronga = 2 give
                                                                                ' uStronga10Z4 = 14.
                                                                                If rStronga = uStronga10R3 Then
                                                                                    uStronga10Z4 = uStronga10Z3
                                                                                    uStronga3 = 1
                                                                                End If
                                                                            End If

                                                                            'v10 = v10Z3
                                                                            If uStronga3 = 0 Then
                                                                                ' Example: rStronga = 14 gives uStronga10Z4 = 2.
                                                                                If rStronga = uStronga10Z3 Then
                                                                                    uStronga10Z4 = uStronga10R3
                                                                                    uStronga3 = 1
                                                                                End If
                                                                            End If

                                                                            'Edinica
                                                                            If uStronga3 = 1 Then
                                                                                ' One fAdvantage_prize_4Z check per table 31 row
                                                                                ' decides whether table 24 is scanned at all for
                                                                                ' that row.
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga10Z4) Then
                                                                                    Dim m20 As Integer

                                                                                    ' Each qualifying vPozicProtivnik24 row is tried in
                                                                                    ' order, until a chain completes or the table ends.
                                                                                    For m20 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                        Dim universalStronga = myGlobalData.vPozicProtivnik24(m20, 0)

                                                                                        Select Case universalStronga
                                                                                            ' Example: table 31 columns 1, 2, 3 = 5, 8, 13
                                                                                            ' accept table 24 rows starting with 5, 8 or 13.
                                                                                            Case rStronga51, rStronga52, rStronga53
                                                                                                'v11Z5

                                                                                                Dim uStronga111 As Integer
                                                                                                Dim uStronga111R10 As Integer
                                                                                                Dim uStronga11R31 As Integer
                                                                                                Dim uStronga11R50 As Integer
                                                                                                Dim uStronga11R40 As Integer
                                                                                                Dim uStronga11R30 As Integer
                                                                                                Dim uStronga11R3 As Integer

                                                                                                ' uStronga111 keeps column 0, the key for the later
                                                                                                ' table 15 scan.
                                                                                                uStronga111 = universalStronga
                                                                                                uStronga111R10 = myGlobalData.vPozicProtivnik24(m20, 1)
                                                                                                uStronga11R31 = myGlobalData.vPozicProtivnik24(m20, 4)
                                                                                                uStronga11R50 = myGlobalData.vPozicProtivnik24(m20, 5)
                                                                                                uStronga11R40 = myGlobalData.vPozicProtivnik24(m20, 2)
                                                                                                uStronga11R30 = myGlobalData.vPozicProtivnik24(m20, 3)
                                                                                                uStronga11R3 = myGlobalData.vPozicProtivnik24(m20, 0)

                                                                                                ' The table 24 row goes on only when
                                                                                                ' fAdvantage_prize_4Z returns False for all of
                                                                                                ' columns 1, 4 and 5.
                                                                                                If (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga111R10)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga11R31)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga11R50)) Then
                                                                                                    'Razreshenie protivorechiya v derevo Ja-Dae-dvuhstrochechnoe tozhdestvo-2
                                                                                                    Dim uStronga111R20 As Integer
                                                                                                    Dim uStronga111R21 As Integer
                                                                                                    Dim p10 As Integer
                                                                                                    p10 = 0

                                                                                                    'v11 = v11R
                                                                                                    If p10 = 0 Then
                                                                                                        ' Example: 5, 8, 13 with universalStronga = 5 give
                                                                                                        ' pair 8, 13.
                                                                                                        If universalStronga = rStronga51 Then
                                                                                                            uStronga111R20 = rStronga52
                                                                                                            uStronga111R21 = rStronga53
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    'v11 = v11R2
                                                                                                    If p10 = 0 Then
                                                                                                        ' Example: universalStronga = 8 gives pair 5, 13.
                                                                                                        If universalStronga = rStronga52 Then
                                                                                                            uStronga111R20 = rStronga51
                                                                                                            uStronga111R21 = rStronga53
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    'v11 = v11Z
                                                                                                    If p10 = 0 Then
                                                                                                        ' Example: universalStronga = 13 gives pair 5, 8.
                                                                                                        If universalStronga = rStronga53 Then
                                                                                                            uStronga111R20 = rStronga51
                                                                                                            uStronga111R21 = rStronga52
                                                                                                            p10 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Always 1 here, because the Case guaranteed that
                                                                                                    ' one rung fired.
                                                                                                    If p10 = 1 Then

                                                                                                        Dim uStronga111Z21 As Integer
                                                                                                        Dim uStronga111Z22 As Integer
                                                                                                        Dim o10 As Integer
                                                                                                        ' o10 stays 0 when the pair shares no value with
                                                                                                        ' columns 1 and 2 of the table 27 row. The table 24
                                                                                                        ' row is then dropped.
                                                                                                        o10 = 0

                                                                                                        'v3 = v2
                                                                                                        If o10 = 0 Then
                                                                                                            ' Example: pair 5, 13 with table 27 columns 1, 2 =
                                                                                                            ' 5, 20 give uStronga111Z21 = 13 and uStronga111Z22
                                                                                                            ' = 20.
                                                                                                            If uStronga111R20 = qStronga11R41 Then
                                                                                                                uStronga111Z21 = uStronga111R21
                                                                                                                uStronga111Z22 = qStronga11R42
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v22
                                                                                                        If o10 = 0 Then
                                                                                                            ' Example: pair 5, 13 with columns 20, 5 give 13 and
                                                                                                            ' 20.
                                                                                                            If uStronga111R20 = qStronga11R42 Then
                                                                                                                uStronga111Z21 = uStronga111R21
                                                                                                                uStronga111Z22 = qStronga11R41
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v4
                                                                                                        If o10 = 0 Then
                                                                                                            ' Example: pair 5, 13 with columns 13, 20 give 5 and
                                                                                                            ' 20.
                                                                                                            If uStronga111R21 = qStronga11R41 Then
                                                                                                                uStronga111Z21 = uStronga111R20
                                                                                                                uStronga111Z22 = qStronga11R42
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        'v3 = v42
                                                                                                        If o10 = 0 Then
                                                                                                            ' Example: pair 5, 13 with columns 20, 13 give 5 and
                                                                                                            ' 20.
                                                                                                            If uStronga111R21 = qStronga11R42 Then
                                                                                                                uStronga111Z21 = uStronga111R20
                                                                                                                uStronga111Z22 = qStronga11R41
                                                                                                                o10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If o10 = 1 Then
                                                                                                            ' Both leftovers must get False from
                                                                                                            ' fAdvantage_prize_4Z before table 15 is scanned.
                                                                                                            If (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga111Z21)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga111Z22)) Then
                                                                                                                'Vstavka
                                                                                                                Dim n20 As Integer

                                                                                                                ' Every vPozicProtivnik15 row is checked against
                                                                                                                ' uStronga111. Several may match, and each is tried
                                                                                                                ' in order.
                                                                                                                For n20 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                                                                                    Dim universalStronga2 = myGlobalData.vPozicProtivnik15(n20, 0)

                                                                                                                    ' Only rows whose column 0 equals the table 24
                                                                                                                    ' column 0 go on.
                                                                                                                    If universalStronga2 = uStronga111 Then
                                                                                                                        Dim uStronga13R0 As Integer
                                                                                                                        Dim uStronga13R1 As Integer
                                                                                                                        Dim uStronga13R2 As Integer
                                                                                                                        Dim uStronga13R3 As Integer
                                                                                                                        Dim uStronga13R4 As Integer
                                                                                                                        Dim uStronga13Z0 As Integer

                                                                                                                        ' Columns 6 and 7 gate the row, and columns 1 and 2
                                                                                                                        ' are compared with qStronga11R40.
                                                                                                                        uStronga13R0 = myGlobalData.vPozicProtivnik15(n20, 0)
                                                                                                                        uStronga13R1 = myGlobalData.vPozicProtivnik15(n20, 1)
                                                                                                                        uStronga13R2 = myGlobalData.vPozicProtivnik15(n20, 2)
                                                                                                                        uStronga13R3 = myGlobalData.vPozicProtivnik15(n20, 6)
                                                                                                                        uStronga13R4 = myGlobalData.vPozicProtivnik15(n20, 7)
                                                                                                                        uStronga13Z0 = myGlobalData.vPozicProtivnik15(n20, 3)

                                                                                                                        ' Both column 6 and column 7 must give False from
                                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga13R3)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga13R4)) Then
                                                                                                                            Dim uStronga13Z3 As Integer
                                                                                                                            Dim r10 As Integer
                                                                                                                            r10 = 0

                                                                                                                            'v13 = v5
                                                                                                                            If r10 = 0 Then
                                                                                                                                ' Example: columns 1, 2 = 2, 30 with qStronga11R40 =
                                                                                                                                ' 2 give uStronga13Z3 = 30.
                                                                                                                                If uStronga13R1 = qStronga11R40 Then
                                                                                                                                    uStronga13Z3 = uStronga13R2
                                                                                                                                    r10 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            'v13 = v52
                                                                                                                            If r10 = 0 Then
                                                                                                                                ' Example: columns 30, 2 with qStronga11R40 = 2 give
                                                                                                                                ' uStronga13Z3 = 30.
                                                                                                                                If uStronga13R2 = qStronga11R40 Then
                                                                                                                                    uStronga13Z3 = uStronga13R1
                                                                                                                                    r10 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If r10 = 1 Then
                                                                                                                                ' This is the last check on the chain. When it gives
                                                                                                                                ' False, the search ends with a stored move.
                                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(uStronga13Z3) Then
                                                                                                                                    ' As in the n = 2 branch, the result goes to
                                                                                                                                    ' myGlobalData.vPozicIgrok, even though the rows
                                                                                                                                    ' searched come from the vPozicProtivnik tables.
                                                                                                                                    myGlobalData.vPozicIgrok = vStronga11 ' 13V10
                                                                                                                                    ' vFlag3 becomes 1 only here and on the matching
                                                                                                                                    ' line of the n = 2 branch, and always together with
                                                                                                                                    ' a new vPozicIgrok. A call that finds nothing does
                                                                                                                                    ' not reset it, so a 1 from before the call stays.
                                                                                                                                    vFlag3 = 1
                                                                                                                                    ' Return leaves fCombo54 from inside all six loops
                                                                                                                                    ' at once.
                                                                                                                                    Return
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                        End If
                                                                                                                    End If

                                                                                                                Next n20
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next m20
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next l20
                                                        End If
                                                    End If
                                            End Select
                                        Next k20
                                    End If
                                End If
                        End Select
                    Next j10
                End If
            Next i10
        End If

    End Sub


    ''' <summary>
    ''' Scans vPozicIgrok24 for a row whose position leads to a table 15 row, then through a table
    ''' 27 row to a second table 15 row, with every checked position passing fNotToLoseAdvantage.
    ''' The first such table 24 row is written to myGlobalData.vPozicIgrok and vFlag3 is set to 1.
    ''' With no match, nothing changes. Only the vPozicIgrok tables are read.
    ''' </summary>
    Private Sub f3_Advantage_prize_17()
        '1R2040Z4011Z251, 300(17R2)

        Dim uStrongest11R40 As Integer
        ' These hold columns 1, 4, 5, 2 and 3 of a table 24 row. The names do not follow column
        ' order, so check the reads below before reusing them.
        Dim uStrongest11Z40 As Integer
        ' uStrongest11R41 is column 5, and uStrongest11R30 is column 2. R30 is the second argument
        ' to all three fNotToLoseAdvantage calls on the row.
        Dim uStrongest11R41 As Integer
        ' uStrongest11R31 is column 3 and takes part only in the column 3 comparison against the
        ' table 15 row.
        Dim uStrongest11R30 As Integer
        Dim uStrongest11R31 As Integer

        ' iTekPoz indexes vPozicIgrok24. These variables are declared once for the method and
        ' overwritten at the top of each pass.
        Dim iTekPoz As Integer
        ' uStrongest11 is column 0 of the table 24 row. It is the argument to fCourseIsResolved
        ' and fCheck_DangerousCagesAtDagger, the key for the first table 15 scan, and the stored
        ' move on success.
        Dim uStrongest11 As Integer

        ' Only the first vNumPozicIgrok24 rows are read. With a count of 0, the method returns
        ' without any change.
        For iTekPoz = 0 To myGlobalData.vNumPozicIgrok24 - 1

            uStrongest11R40 = myGlobalData.vPozicIgrok24(iTekPoz, 1)
            uStrongest11Z40 = myGlobalData.vPozicIgrok24(iTekPoz, 4)
            uStrongest11R41 = myGlobalData.vPozicIgrok24(iTekPoz, 5)
            uStrongest11R30 = myGlobalData.vPozicIgrok24(iTekPoz, 2)
            uStrongest11R31 = myGlobalData.vPozicIgrok24(iTekPoz, 3)
            ' If myGlobalData.Igrok is neither "0" nor "+", both sides of the Or are False, so no
            ' table 24 row can pass and the method returns without change.
            uStrongest11 = myGlobalData.vPozicIgrok24(iTekPoz, 0)

            'Gorizont s perehodami HNP
            Dim d As Integer

            ' In the test below And binds tighter than Or, so it reads as Igrok = "0" Or (Igrok =
            ' "+" And fCheck_DangerousCagesAtDagger is False And d = 0). When Igrok is "0", the
            ' dagger check and d are not required to pass. The whole Or group must still hold
            ' together with fCourseIsResolved and the three fNotToLoseAdvantage calls. And does
            ' not short-circuit, so every call in the test runs for every table 24 row. d is
            ' column 6 of the row.
            d = myGlobalData.vPozicIgrok24(iTekPoz, 6)

            'VETKA PROTIVORECHIJA
            If (myGlobalData.f2.fCourseIsResolved(uStrongest11, 2) And ((myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (myGlobalData.f2.fCheck_DangerousCagesAtDagger(uStrongest11) = False) And (d = 0)) And myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40, uStrongest11R30, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(uStrongest11Z40, uStrongest11R30, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R41, uStrongest11R30, -1, 1)) Then

                ' Reached only when the table 24 row passes every test above. Every table 15 row
                ' whose column 0 equals uStrongest11 is tried.
                Dim iPoz15 As Integer
                ' iPoz15 restarts at 0 for each passing table 24 row. Several table 15 rows may
                ' share column 0, and each is tried.
                For iPoz15 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                    ' The initializer reruns on each pass, so universalStrongest3 is always column
                    ' 0 of the current table 15 row.
                    Dim universalStrongest3 = myGlobalData.vPozicIgrok15(iPoz15, 0)


                    If universalStrongest3 = uStrongest11 Then
                        Dim uStrongest13R0 As Integer
                        Dim uStrongest13R1 As Integer
                        Dim uStrongest13R2 As Integer
                        Dim uStrongest13R3 As Integer
                        Dim uStrongest13R4 As Integer
                        Dim uStrongest13Z0 As Integer

                        ' Columns 1 and 2 choose the table 27 row, column 3 must differ from table
                        ' 24 columns 2 and 3, and columns 6 and 7 are tested for advantage.
                        uStrongest13R0 = myGlobalData.vPozicIgrok15(iPoz15, 0)
                        uStrongest13R1 = myGlobalData.vPozicIgrok15(iPoz15, 1)
                        uStrongest13R2 = myGlobalData.vPozicIgrok15(iPoz15, 2)
                        uStrongest13R3 = myGlobalData.vPozicIgrok15(iPoz15, 6)
                        uStrongest13R4 = myGlobalData.vPozicIgrok15(iPoz15, 7)
                        ' uStrongest13Z0 (column 3) is compared twice: once against the table 24
                        ' row, and later against column 3 of the second table 15 row. Example:
                        ' table 24 columns 2, 3 = 10, 14 reject a table 15 row with column 3 = 14
                        ' and accept one with 9.
                        uStrongest13Z0 = myGlobalData.vPozicIgrok15(iPoz15, 3)

                        ' Column 3 of the table 15 row must differ from both column 2 and column 3
                        ' of the table 24 row. Columns 6 and 7 must pass fNotToLoseAdvantage with
                        ' -1, -1, 0, unlike the earlier checks, which pass uStrongest11R30 with
                        ' -1, 1.
                        If (Not (uStrongest13Z0 = uStrongest11R30)) And (Not (uStrongest13Z0 = uStrongest11R31)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest13R3, -1, -1, 0)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest13R4, -1, -1, 0)) Then

                            Dim iPoz27 As Integer

                            ' iPoz27 scans vPozicIgrok27 for each table 15 row that passes. The
                            ' table 27 row links the first table 15 row to a second one.
                            For iPoz27 = 0 To myGlobalData.vNumPozicIgrok27 - 1

                                ' The initializer reruns on each pass, so universalStrongest4 is
                                ' always column 0 of the current table 27 row.
                                Dim universalStrongest4 = myGlobalData.vPozicIgrok27(iPoz27, 0)

                                ' The table 27 row must start with column 1 or column 2 of the
                                ' first table 15 row.
                                Select Case universalStrongest4
                                    ' Example: a first table 15 row with columns 1, 2 = 5, 8
                                    ' accepts table 27 rows starting with 5 or 8.
                                    Case uStrongest13R1, uStrongest13R2
                                        Dim uStrongest11R40_R0 As Integer
                                        Dim uStrongest11R40_R1 As Integer
                                        Dim uStrongest11R40_R2 As Integer
                                        Dim uStrongest11R40_R3 As Integer
                                        Dim uStrongest11R40_Z4 As Integer

                                        uStrongest11R40_R0 = myGlobalData.vPozicIgrok27(iPoz27, 0)
                                        uStrongest11R40_R1 = myGlobalData.vPozicIgrok27(iPoz27, 1)
                                        uStrongest11R40_R2 = myGlobalData.vPozicIgrok27(iPoz27, 2)
                                        uStrongest11R40_R3 = myGlobalData.vPozicIgrok27(iPoz27, 3)
                                        uStrongest11R40_Z4 = myGlobalData.vPozicIgrok27(iPoz27, 4)


                                        ' MinX receives the column of the first table 15 row that
                                        ' the table 27 row did not start with. It becomes the key
                                        ' for the second table 15 scan.
                                        Dim uStrongest11R40_R3MinX As Integer
                                        Dim iPozMin As Integer
                                        ' iPozMin is cleared for each table 27 row. Declared
                                        ' inside the loop without an initializer, it would
                                        ' otherwise keep a 1 and skip both tests.
                                        iPozMin = 0

                                        ' iPozMin picks the other of columns 1 and 2 of the first
                                        ' table 15 row. The Case above guarantees that one of the
                                        ' two tests holds. If both columns hold the same value,
                                        ' the first test wins and MinX equals that same value.
                                        ' Example: columns 1, 2 = 5, 8 with a table 27 row
                                        ' starting with 5 give uStrongest11R40_R3MinX = 8.
                                        If iPozMin = 0 Then

                                            ' The table 27 row started with column 1, so column 2
                                            ' becomes MinX.
                                            If universalStrongest4 = uStrongest13R1 Then
                                                uStrongest11R40_R3MinX = uStrongest13R2
                                                iPozMin = 1
                                            End If
                                        End If

                                        If iPozMin = 0 Then

                                            ' Example: columns 1, 2 = 5, 8 with a table 27 row
                                            ' starting with 8 give uStrongest11R40_R3MinX = 5.
                                            If universalStrongest4 = uStrongest13R2 Then
                                                uStrongest11R40_R3MinX = uStrongest13R1
                                                iPozMin = 1
                                            End If
                                        End If

                                        ' Always 1 here, because the Case guarantees that one of
                                        ' the two rungs fires.
                                        If iPozMin = 1 Then
                                            ' Columns 1 and 2 of the table 27 row must pass before
                                            ' the second table 15 scan starts.
                                            If myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R1, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R2, -1, -1, 0) Then

                                                Dim iPoz15Min As Integer
                                                ' This second scan runs over the same vPozicIgrok15
                                                ' table, this time looking for rows whose column 0
                                                ' is the column found by iPozMin.
                                                For iPoz15Min = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                    ' The initializer reruns on each pass, so
                                                    ' universalStrongest3Min is always column 0 of the
                                                    ' current table 15 row.
                                                    Dim universalStrongest3Min = myGlobalData.vPozicIgrok15(iPoz15Min, 0)

                                                    ' Example: MinX = 8 selects table 15 rows whose
                                                    ' column 0 is 8.
                                                    If universalStrongest3Min = uStrongest11R40_R3MinX Then
                                                        Dim uStrongest11R40_R3MinX20 As Integer
                                                        Dim uStrongest11R40_R3MinX21 As Integer
                                                        Dim uStrongest11R40_R3MinX22 As Integer
                                                        Dim uStrongest11R40_R3MinX23 As Integer
                                                        Dim uStrongest11R40_R3MinX24 As Integer
                                                        Dim uStrongest11R40_R3MinX2Z0 As Integer

                                                        uStrongest11R40_R3MinX20 = myGlobalData.vPozicIgrok15(iPoz15Min, 0)
                                                        uStrongest11R40_R3MinX21 = myGlobalData.vPozicIgrok15(iPoz15Min, 1)
                                                        uStrongest11R40_R3MinX22 = myGlobalData.vPozicIgrok15(iPoz15Min, 2)
                                                        uStrongest11R40_R3MinX23 = myGlobalData.vPozicIgrok15(iPoz15Min, 6)
                                                        uStrongest11R40_R3MinX24 = myGlobalData.vPozicIgrok15(iPoz15Min, 7)
                                                        ' The same row always has the same column 3, so the
                                                        ' column 3 test below means no table 15 row can
                                                        ' serve as both the first and the second row.
                                                        ' Example: first row column 3 = 20 rejects a second
                                                        ' row with 20 and lets one with 21 go on.
                                                        uStrongest11R40_R3MinX2Z0 = myGlobalData.vPozicIgrok15(iPoz15Min, 3)

                                                        ' The second table 15 row must have a column 3
                                                        ' different from the first row's column 3. Its
                                                        ' columns 1, 2, 6 and 7 must all pass
                                                        ' fNotToLoseAdvantage with -1, -1, 0.
                                                        If (Not (uStrongest11R40_R3MinX2Z0 = uStrongest13Z0)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R3MinX21, -1, -1, 0)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R3MinX22, -1, -1, 0)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R3MinX23, -1, -1, 0)) And (myGlobalData.f2.fNotToLoseAdvantage(uStrongest11R40_R3MinX24, -1, -1, 0)) Then

                                                            ' Writes column 0 of the table 24 row itself, not a
                                                            ' position from table 15 or table 27. Exit Sub stops
                                                            ' at the first success, so the row order in table 24
                                                            ' decides the result.
                                                            myGlobalData.vPozicIgrok = uStrongest11 '17R2

                                                            ' vFlag3 becomes 1 only here, together with
                                                            ' vPozicIgrok. A call that finds nothing does not
                                                            ' clear a 1 set earlier.
                                                            vFlag3 = 1

                                                            ' Exit Sub leaves all four nested loops at once.
                                                            Exit Sub

                                                        End If

                                                    End If

                                                Next iPoz15Min

                                            End If
                                        End If
                                End Select

                            Next iPoz27

                        End If

                    End If

                Next iPoz15

            End If

        Next iTekPoz

    End Sub
End Class

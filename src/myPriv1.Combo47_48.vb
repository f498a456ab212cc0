' Searches precomputed position tables for a multi-row pattern and, on the first match, writes one
' position into vPozicIgrok, sets vFlag3 to 1 and returns at once. Each routine starts from rows
' of a table-15 array, reading columns 0–3, 6 and 7. It screens those rows with f2 helper
' predicates and then joins rows of further arrays (20 or 30, 27, or 26) whose column 0 equals
' those values. In fCombo48 and fCombo47, n = 2 searches the Igrok arrays with f2 loss tests and n
' = 1 searches the Protivnik arrays with f2 prize tests, while fProtection_4_Combo48 runs the
' Protivnik search through table 30. None of the routines clears vPozicIgrok or vFlag3, so when
' nothing matches the values from before the call remain.
Partial Public Class myPriv1


#Region "Защита 4-х. Глубина 3. Уровень k=1."


    'Защита от комбинации 48. Ответ на комбинацию 48. Глубина 3.
    Private Sub fProtection_4_Combo48()
        Dim x0IT1 As Integer, y0IT1 As Integer, z0IT1 As Integer, u0IT1 As Integer, v0IT1 As Integer, w0IT1 As Integer
        Dim x0IT2 As Integer, y0IT2 As Integer, z0IT2 As Integer, u0IT2 As Integer, v0IT2 As Integer, w0IT2 As Integer
        Dim x0IT3 As Integer, y0IT3 As Integer, z0IT3 As Integer, u0IT3 As Integer, v0IT3 As Integer, w0IT3 As Integer
        Dim x1IT1 As Integer, y1IT1 As Integer, z1IT1 As Integer, u1IT1 As Integer, v1IT1 As Integer, w1IT1 As Integer
        Dim x1IT2 As Integer, y1IT2 As Integer, z1IT2 As Integer, u1IT2 As Integer, v1IT2 As Integer, w1IT2 As Integer
        Dim x1IT3 As Integer, y1IT3 As Integer, z1IT3 As Integer, u1IT3 As Integer, v1IT3 As Integer, w1IT3 As Integer
        Dim x2IT1 As Integer, y2IT1 As Integer, z2IT1 As Integer, u2IT1 As Integer, v2IT1 As Integer, w2IT1 As Integer
        Dim x2IT2 As Integer, y2IT2 As Integer, z2IT2 As Integer, u2IT2 As Integer, v2IT2 As Integer, w2IT2 As Integer
        Dim x2IT3 As Integer, y2IT3 As Integer, z2IT3 As Integer, u2IT3 As Integer, v2IT3 As Integer, w2IT3 As Integer
        Dim x3IT1 As Integer, y3IT1 As Integer, z3IT1 As Integer, u3IT1 As Integer, v3IT1 As Integer, w3IT1 As Integer
        Dim x3IT2 As Integer, y3IT2 As Integer, z3IT2 As Integer, u3IT2 As Integer, v3IT2 As Integer, w3IT2 As Integer
        Dim x3IT3 As Integer, y3IT3 As Integer, z3IT3 As Integer, u3IT3 As Integer, v3IT3 As Integer, w3IT3 As Integer
        ' vFlag1 records that the two table-27 rows share a value in columns 1–2; vFlag2 records
        ' that the second row's column 0 matched y0IT1 or z0IT1.
        Dim vFlag1 As Integer, vFlag2 As Integer
        ' xMin and yMin receive the unshared column 1/2 values of the two table-27 rows, and zMin
        ' the table-15 value the second row did not match; all three must fail the f2 test for a
        ' hit.
        Dim xMin As Integer, yMin As Integer, zMin As Integer


        '-----------------------Защита от комбинации 48
        If (Protivnik = "0") Then
            ' Rows are scanned from 0 to vNumPozicProtivnik15 - 1 in order, so the first
            ' qualifying row wins; a count of zero skips the search and leaves vPozicIgrok and
            ' vFlag3 unchanged.
            For xInc0 As Integer = 0 To vNumPozicProtivnik15 - 1
                x0IT1 = vPozicProtivnik15(xInc0, 0)
                y0IT1 = vPozicProtivnik15(xInc0, 1)
                z0IT1 = vPozicProtivnik15(xInc0, 2)
                ' Columns 6 and 7 are screened by f2 before any join; column 3 (w0IT1) is the
                ' value that both table-27 rows must keep out of their columns 3 and 4.
                u0IT1 = vPozicProtivnik15(xInc0, 6)
                v0IT1 = vPozicProtivnik15(xInc0, 7)
                w0IT1 = vPozicProtivnik15(xInc0, 3)

                ' VB's And does not short-circuit, so f2.fAdvantage_prize_4Z_2 runs for both
                ' values even when the first already passes; the row is used only when neither
                ' value passes.
                If (Not (f2.fAdvantage_prize_4Z_2(u0IT1)) And Not (f2.fAdvantage_prize_4Z_2(v0IT1))) Then
                    ' Only column 0 of a table-30 row is read, so this loop acts as a presence
                    ' test for x0IT1; each further matching table-30 row repeats the same table-27
                    ' search.
                    For yInc1 As Integer = 0 To vNumPozicProtivnik30 - 1
                        x1IT1 = vPozicProtivnik30(yInc1, 0)
                        If (x1IT1 = x0IT1) Then
                            ' First join: a table-27 row whose column 0 equals the table-15 column
                            ' 0 supplies y1IT1/z1IT1 (columns 1, 2) and u1IT1/v1IT1 (columns 3,
                            ' 4).
                            For yInc2 As Integer = 0 To vNumPozicProtivnik27 - 1
                                ' x1IT1 serves as scratch for column 0 in every loop; each loop
                                ' reloads it before comparing, so overwriting it in the inner
                                ' loops does not disturb the outer tests.
                                x1IT1 = vPozicProtivnik27(yInc2, 0)
                                If (x1IT1 = x0IT1) Then
                                    x1IT1 = vPozicProtivnik27(yInc2, 0)
                                    y1IT1 = vPozicProtivnik27(yInc2, 1)
                                    z1IT1 = vPozicProtivnik27(yInc2, 2)
                                    u1IT1 = vPozicProtivnik27(yInc2, 3)
                                    v1IT1 = vPozicProtivnik27(yInc2, 4)
                                    ' The first table-27 row is kept only if neither its column 3
                                    ' nor its column 4 equals w0IT1.
                                    If Not (u1IT1 = w0IT1) And Not (v1IT1 = w0IT1) Then
                                        ' Second join over the same table, looking for a row whose
                                        ' column 0 equals y0IT1 or z0IT1; it can be the first row
                                        ' itself only when x0IT1 equals y0IT1 or z0IT1.
                                        For yInc3 As Integer = 0 To vNumPozicProtivnik27 - 1
                                            x1IT1 = vPozicProtivnik27(yInc3, 0)
                                            If (x1IT1 = y0IT1 Or x1IT1 = z0IT1) Then
                                                x1IT2 = vPozicProtivnik27(yInc3, 0)
                                                y1IT2 = vPozicProtivnik27(yInc3, 1)
                                                z1IT2 = vPozicProtivnik27(yInc3, 2)
                                                u1IT2 = vPozicProtivnik27(yInc3, 3)
                                                v1IT2 = vPozicProtivnik27(yInc3, 4)

                                                ' The second row must meet the same rule as the
                                                ' first: w0IT1 must not appear in its columns 3 and
                                                ' 4.
                                                If Not (u1IT2 = w0IT1) And Not (v1IT2 = w0IT1) Then
                                                    ' The four checks below find the first value the two
                                                    ' rows share in columns 1–2, testing y2=y1, y2=z1,
                                                    ' z2=y1 and z2=z1 in that order; xMin and yMin
                                                    ' become the two unshared values. Example: first row
                                                    ' (10, 20) and second row (20, 30): y2=y1 fails and
                                                    ' y2=z1 holds, so xMin = 10 and yMin = 30.
                                                    vFlag1 = 0
                                                    If (vFlag1 = 0) Then
                                                        If (y1IT2 = y1IT1) Then
                                                            xMin = z1IT1
                                                            yMin = z1IT2
                                                            vFlag1 = 1
                                                        End If
                                                    End If
                                                    If (vFlag1 = 0) Then
                                                        If (y1IT2 = z1IT1) Then
                                                            xMin = y1IT1
                                                            yMin = z1IT2
                                                            vFlag1 = 1
                                                        End If
                                                    End If
                                                    If (vFlag1 = 0) Then
                                                        If (z1IT2 = y1IT1) Then
                                                            xMin = z1IT1
                                                            yMin = y1IT2
                                                            vFlag1 = 1
                                                        End If
                                                    End If
                                                    ' If none of the four pairs matches, vFlag1 stays 0
                                                    ' and this second row yields nothing, whatever
                                                    ' vFlag2 becomes.
                                                    If (vFlag1 = 0) Then
                                                        If (z1IT2 = z1IT1) Then
                                                            xMin = y1IT1
                                                            yMin = y1IT2
                                                            vFlag1 = 1
                                                        End If
                                                    End If

                                                    ' The loop already required column 0 to equal y0IT1
                                                    ' or z0IT1, so one of these checks always sets
                                                    ' vFlag2, and zMin becomes the other of the two.
                                                    ' Example: y0IT1 = 5, z0IT1 = 7 and a second-row
                                                    ' column 0 of 7 give zMin = 5. When y0IT1 equals
                                                    ' z0IT1, the first check wins.
                                                    vFlag2 = 0
                                                    If (vFlag2 = 0) Then
                                                        If (x1IT2 = y0IT1) Then
                                                            zMin = z0IT1
                                                            vFlag2 = 1
                                                        End If
                                                    End If
                                                    If (vFlag2 = 0) Then
                                                        If (x1IT2 = z0IT1) Then
                                                            zMin = y0IT1
                                                            vFlag2 = 1
                                                        End If
                                                    End If

                                                    ' A hit needs a shared value between the rows and
                                                    ' all three leftover values failing
                                                    ' f2.fAdvantage_prize_4Z_2; every f2 call runs,
                                                    ' because And evaluates all operands.
                                                    If ((vFlag1 = 1) And (vFlag2 = 1)) Then
                                                        If (Not (f2.fAdvantage_prize_4Z_2(xMin)) And _
                                                            Not (f2.fAdvantage_prize_4Z_2(yMin)) And _
                                                            Not (f2.fAdvantage_prize_4Z_2(zMin))) Then
                                                            ' The stored result is the table-15 column 0 value,
                                                            ' not a table-27 value; Exit Sub leaves every loop,
                                                            ' so no later row can override it.
                                                            vPozicIgrok = x0IT1
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next yInc3
                                    End If
                                End If
                            Next yInc2
                        End If
                    Next yInc1
                End If
            Next xInc0
        End If
    End Sub



    ''' <summary>
    ''' Runs the same two-row table-27 join as fProtection_4_Combo48, but the starting column must
    ''' also appear in table 20. With n = 2 it searches the Igrok tables using f2.fAdvantage_loss_2,
    ''' and with n = 1 the Protivnik tables using f2.fAdvantage_prize_4Z_2. Any other n returns
    ''' without effect.
    ''' </summary>
    Private Sub fCombo48(ByVal n As Integer)
        Dim x0IT1 As Integer, y0IT1 As Integer, z0IT1 As Integer, u0IT1 As Integer, v0IT1 As Integer, w0IT1 As Integer
        Dim x0IT2 As Integer, y0IT2 As Integer, z0IT2 As Integer, u0IT2 As Integer, v0IT2 As Integer, w0IT2 As Integer
        Dim x0IT3 As Integer, y0IT3 As Integer, z0IT3 As Integer, u0IT3 As Integer, v0IT3 As Integer, w0IT3 As Integer
        Dim x1IT1 As Integer, y1IT1 As Integer, z1IT1 As Integer, u1IT1 As Integer, v1IT1 As Integer, w1IT1 As Integer
        Dim x1IT2 As Integer, y1IT2 As Integer, z1IT2 As Integer, u1IT2 As Integer, v1IT2 As Integer, w1IT2 As Integer
        Dim x1IT3 As Integer, y1IT3 As Integer, z1IT3 As Integer, u1IT3 As Integer, v1IT3 As Integer, w1IT3 As Integer
        Dim x2IT1 As Integer, y2IT1 As Integer, z2IT1 As Integer, u2IT1 As Integer, v2IT1 As Integer, w2IT1 As Integer
        Dim x2IT2 As Integer, y2IT2 As Integer, z2IT2 As Integer, u2IT2 As Integer, v2IT2 As Integer, w2IT2 As Integer
        Dim x2IT3 As Integer, y2IT3 As Integer, z2IT3 As Integer, u2IT3 As Integer, v2IT3 As Integer, w2IT3 As Integer
        Dim x3IT1 As Integer, y3IT1 As Integer, z3IT1 As Integer, u3IT1 As Integer, v3IT1 As Integer, w3IT1 As Integer
        Dim x3IT2 As Integer, y3IT2 As Integer, z3IT2 As Integer, u3IT2 As Integer, v3IT2 As Integer, w3IT2 As Integer
        Dim x3IT3 As Integer, y3IT3 As Integer, z3IT3 As Integer, u3IT3 As Integer, v3IT3 As Integer, w3IT3 As Integer
        Dim vFlag1 As Integer, vFlag2 As Integer
        Dim xMin As Integer, yMin As Integer, zMin As Integer


        '-----------------------Комбинация 48
        If (n = 2) Then
            ' The Igrok search runs only when Igrok is "0"; for any other value the n = 2 branch
            ' does nothing.
            If (Igrok = "0") Then
                ' A vNumPozicIgrok15 of zero ends the branch without touching vPozicIgrok or
                ' vFlag3.
                For xInc0 As Integer = 0 To vNumPozicIgrok15 - 1
                    x0IT1 = vPozicIgrok15(xInc0, 0)
                    y0IT1 = vPozicIgrok15(xInc0, 1)
                    z0IT1 = vPozicIgrok15(xInc0, 2)
                    u0IT1 = vPozicIgrok15(xInc0, 6)
                    v0IT1 = vPozicIgrok15(xInc0, 7)
                    w0IT1 = vPozicIgrok15(xInc0, 3)

                    ' Column 6 and column 7 must both fail f2.fAdvantage_loss_2 before any join is
                    ' tried; both calls run because And does not short-circuit.
                    If (Not (f2.fAdvantage_loss_2(u0IT1)) And Not (f2.fAdvantage_loss_2(v0IT1))) Then
                        ' Unlike the table-30 check in fProtection_4_Combo48, a table-20 row that
                        ' matches on column 0 also has its column 1 screened; y1IT1 is only
                        ' temporary here and is overwritten by the table-27 join below.
                        For yInc1 As Integer = 0 To vNumPozicIgrok20 - 1
                            x1IT1 = vPozicIgrok20(yInc1, 0)
                            If (x1IT1 = x0IT1) Then
                                y1IT1 = vPozicIgrok20(yInc1, 1)
                                ' A table-20 row whose column 1 passes f2.fAdvantage_loss_2 is
                                ' skipped, but another matching table-20 row can still open the
                                ' join.
                                If (Not (f2.fAdvantage_loss_2(y1IT1))) Then
                                    ' From here the logic follows fProtection_4_Combo48 step for
                                    ' step, with f2.fAdvantage_loss_2 in place of the prize test.
                                    For yInc2 As Integer = 0 To vNumPozicIgrok27 - 1
                                        x1IT1 = vPozicIgrok27(yInc2, 0)
                                        If (x1IT1 = x0IT1) Then
                                            x1IT1 = vPozicIgrok27(yInc2, 0)
                                            y1IT1 = vPozicIgrok27(yInc2, 1)
                                            z1IT1 = vPozicIgrok27(yInc2, 2)
                                            u1IT1 = vPozicIgrok27(yInc2, 3)
                                            v1IT1 = vPozicIgrok27(yInc2, 4)

                                            ' A table-27 row with w0IT1 in column 3 or 4 is
                                            ' dropped, both as the first row here and as the
                                            ' second row below.
                                            If Not (u1IT1 = w0IT1) And Not (v1IT1 = w0IT1) Then
                                                For yInc3 As Integer = 0 To vNumPozicIgrok27 - 1
                                                    x1IT1 = vPozicIgrok27(yInc3, 0)
                                                    ' x1IT1 now holds the second row's column 0, while
                                                    ' y1IT1 and z1IT1 still hold the first row's columns
                                                    ' 1 and 2 for the comparisons below.
                                                    If (x1IT1 = y0IT1 Or x1IT1 = z0IT1) Then
                                                        x1IT2 = vPozicIgrok27(yInc3, 0)
                                                        y1IT2 = vPozicIgrok27(yInc3, 1)
                                                        z1IT2 = vPozicIgrok27(yInc3, 2)
                                                        u1IT2 = vPozicIgrok27(yInc3, 3)
                                                        v1IT2 = vPozicIgrok27(yInc3, 4)

                                                        If Not (u1IT2 = w0IT1) And Not (v1IT2 = w0IT1) Then
                                                            ' The first shared value between the rows' columns
                                                            ' 1–2 decides xMin and yMin. Example: rows (4, 9)
                                                            ' and (9, 6): y2=z1 matches, giving xMin = 4 and
                                                            ' yMin = 6.
                                                            vFlag1 = 0
                                                            If (vFlag1 = 0) Then
                                                                If (y1IT2 = y1IT1) Then
                                                                    xMin = z1IT1
                                                                    yMin = z1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (y1IT2 = z1IT1) Then
                                                                    xMin = y1IT1
                                                                    yMin = z1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (z1IT2 = y1IT1) Then
                                                                    xMin = z1IT1
                                                                    yMin = y1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (z1IT2 = z1IT1) Then
                                                                    xMin = y1IT1
                                                                    yMin = y1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            ' Always set here because of the column 0 filter
                                                            ' above; zMin is whichever of y0IT1 and z0IT1 the
                                                            ' second row did not match.
                                                            vFlag2 = 0
                                                            If (vFlag2 = 0) Then
                                                                If (x1IT2 = y0IT1) Then
                                                                    zMin = z0IT1
                                                                    vFlag2 = 1
                                                                End If
                                                            End If
                                                            If (vFlag2 = 0) Then
                                                                If (x1IT2 = z0IT1) Then
                                                                    zMin = y0IT1
                                                                    vFlag2 = 1
                                                                End If
                                                            End If

                                                            ' All three leftover values must fail
                                                            ' f2.fAdvantage_loss_2; one passing value rejects
                                                            ' this pairing, and the search continues with the
                                                            ' next second row.
                                                            If ((vFlag1 = 1) And (vFlag2 = 1)) Then
                                                                If (Not (f2.fAdvantage_loss_2(xMin)) And _
                                                                    Not (f2.fAdvantage_loss_2(yMin)) And _
                                                                    Not (f2.fAdvantage_loss_2(zMin))) Then
                                                                    ' The Igrok side also stores the table-15 column 0;
                                                                    ' vFlag3 = 1 is the only success signal, because
                                                                    ' vPozicIgrok is not cleared on failure.
                                                                    vPozicIgrok = x0IT1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next yInc3
                                            End If
                                        End If
                                    Next yInc2
                                End If
                            End If
                        Next yInc1
                    End If
                Next xInc0
            End If
        End If

        '-----------------------Комбинация 48
        If (n = 1) Then
            ' Protivnik branch: the same join over the Protivnik tables, run only when Protivnik
            ' is "0".
            If (Protivnik = "0") Then
                For xInc0 As Integer = 0 To vNumPozicProtivnik15 - 1
                    x0IT1 = vPozicProtivnik15(xInc0, 0)
                    y0IT1 = vPozicProtivnik15(xInc0, 1)
                    z0IT1 = vPozicProtivnik15(xInc0, 2)
                    u0IT1 = vPozicProtivnik15(xInc0, 6)
                    v0IT1 = vPozicProtivnik15(xInc0, 7)
                    w0IT1 = vPozicProtivnik15(xInc0, 3)

                    ' Columns 6 and 7 are screened with f2.fAdvantage_prize_4Z_2, the same test
                    ' fProtection_4_Combo48 uses, but the join goes through table 20 instead of
                    ' table 30.
                    If (Not (f2.fAdvantage_prize_4Z_2(u0IT1)) And Not (f2.fAdvantage_prize_4Z_2(v0IT1))) Then
                        For yInc1 As Integer = 0 To vNumPozicProtivnik20 - 1
                            x1IT1 = vPozicProtivnik20(yInc1, 0)
                            If (x1IT1 = x0IT1) Then
                                y1IT1 = vPozicProtivnik20(yInc1, 1)
                                ' The table-20 column 1 value must also fail the prize test; this
                                ' check is the only step that separates this branch from
                                ' fProtection_4_Combo48.
                                If (Not (f2.fAdvantage_prize_4Z_2(y1IT1))) Then
                                    For yInc2 As Integer = 0 To vNumPozicProtivnik27 - 1
                                        x1IT1 = vPozicProtivnik27(yInc2, 0)
                                        If (x1IT1 = x0IT1) Then
                                            x1IT1 = vPozicProtivnik27(yInc2, 0)
                                            y1IT1 = vPozicProtivnik27(yInc2, 1)
                                            z1IT1 = vPozicProtivnik27(yInc2, 2)
                                            u1IT1 = vPozicProtivnik27(yInc2, 3)
                                            v1IT1 = vPozicProtivnik27(yInc2, 4)


                                            If Not (u1IT1 = w0IT1) And Not (v1IT1 = w0IT1) Then
                                                ' The second row is found by a column 0 equal to
                                                ' y0IT1 or z0IT1 and, like the first row, must keep
                                                ' w0IT1 out of its columns 3 and 4.
                                                For yInc3 As Integer = 0 To vNumPozicProtivnik27 - 1
                                                    x1IT1 = vPozicProtivnik27(yInc3, 0)
                                                    If (x1IT1 = y0IT1 Or x1IT1 = z0IT1) Then
                                                        x1IT2 = vPozicProtivnik27(yInc3, 0)
                                                        y1IT2 = vPozicProtivnik27(yInc3, 1)
                                                        z1IT2 = vPozicProtivnik27(yInc3, 2)
                                                        u1IT2 = vPozicProtivnik27(yInc3, 3)
                                                        v1IT2 = vPozicProtivnik27(yInc3, 4)


                                                        If Not (u1IT2 = w0IT1) And Not (v1IT2 = w0IT1) Then
                                                            ' When the rows share more than one value, the
                                                            ' earliest check in the order y=y, y=z, z=y, z=z
                                                            ' decides. Example: rows (3, 8) and (3, 8) match on
                                                            ' y=y, giving xMin = 8 and yMin = 8.
                                                            vFlag1 = 0
                                                            If (vFlag1 = 0) Then
                                                                If (y1IT2 = y1IT1) Then
                                                                    xMin = z1IT1
                                                                    yMin = z1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (y1IT2 = z1IT1) Then
                                                                    xMin = y1IT1
                                                                    yMin = z1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (z1IT2 = y1IT1) Then
                                                                    xMin = z1IT1
                                                                    yMin = y1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If
                                                            If (vFlag1 = 0) Then
                                                                If (z1IT2 = z1IT1) Then
                                                                    xMin = y1IT1
                                                                    yMin = y1IT2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            vFlag2 = 0
                                                            If (vFlag2 = 0) Then
                                                                If (x1IT2 = y0IT1) Then
                                                                    zMin = z0IT1
                                                                    vFlag2 = 1
                                                                End If
                                                            End If
                                                            If (vFlag2 = 0) Then
                                                                If (x1IT2 = z0IT1) Then
                                                                    zMin = y0IT1
                                                                    vFlag2 = 1
                                                                End If
                                                            End If

                                                            ' Success needs both flags; vFlag2 is always 1 at
                                                            ' this point, so vFlag1 decides whether the prize
                                                            ' test is reached.
                                                            If (vFlag1 = 1 And vFlag2 = 1) Then
                                                                If (Not (f2.fAdvantage_prize_4Z_2(xMin)) And _
                                                                    Not (f2.fAdvantage_prize_4Z_2(yMin)) And _
                                                                    Not (f2.fAdvantage_prize_4Z_2(zMin))) Then
                                                                    ' Writes the Protivnik table-15 column 0 into
                                                                    ' vPozicIgrok, the same output field the Igrok
                                                                    ' branch uses.
                                                                    vPozicIgrok = x0IT1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next yInc3
                                            End If
                                        End If
                                    Next yInc2
                                End If
                            End If
                        Next yInc1
                    End If
                Next xInc0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks for a table-15 start row plus a type-12 row in the matching table-26 array that begins
    ''' at the start row's column 1 or 2, with several exclusion rules along the way. With n = 2 it
    ''' uses the Igrok tables and f2.fAdvantage_loss, and with n = 1 the Protivnik tables and
    ''' f2.fAdvantage_prize_4Z. Unlike fCombo48, it stores the type-12 row's column 0 (y0IT1 or
    ''' z0IT1), not the table-15 column 0.
    ''' </summary>
    Private Sub fCombo47(ByVal n As Integer)

        Dim xMin As Integer, x0IT1 As Integer, y0IT1 As Integer, z0IT1 As Integer
        Dim x1IT1 As Integer, y1IT1 As Integer, z1IT1 As Integer, u1IT1 As Integer, v1IT1 As Integer, w1IT1 As Integer
        Dim x1IT2 As Integer, y1IT2 As Integer, z1IT2 As Integer, u1IT2 As Integer, v1IT2 As Integer, w1IT2 As Integer
        Dim x2IT1 As Integer, y2IT1 As Integer, z2IT1 As Integer, u2IT1 As Integer, v2IT1 As Integer, w2IT1 As Integer, o2IT1 As Integer
        Dim x3IT1 As Integer, u3IT1 As Integer, v3IT1 As Integer, w3IT1 As Integer, vFlag1 As Integer, t As Integer, u As Integer
        Dim u0IT1 As Integer, v0IT1 As Integer, w0IT1 As Integer 'Общие и карты из лотка

        '-----------------------Комбинация 47
        If (n = 2) Then
            ' Every Igrok table-15 row is scanned; Igrok is not a gate for the whole branch but is
            ' checked for each row together with column 8.
            For xInc0 As Integer = 0 To vNumPozicIgrok15 - 1
                x0IT1 = vPozicIgrok15(xInc0, 0)
                y0IT1 = vPozicIgrok15(xInc0, 1)
                z0IT1 = vPozicIgrok15(xInc0, 2)
                u0IT1 = vPozicIgrok15(xInc0, 6)
                v0IT1 = vPozicIgrok15(xInc0, 7)
                w0IT1 = vPozicIgrok15(xInc0, 3)

                ' Column 8 (o2IT1) matters only when Igrok is "+", and then the row is kept only
                ' if o2IT1 is 0.
                o2IT1 = vPozicIgrok15(xInc0, 8)
                If (x0IT1 = 146 And y0IT1 = 132 And z0IT1 = 118) Then v1 = v1

                ' A row passes when neither column 6 nor column 7 passes f2.fAdvantage_loss and
                ' the Igrok/column 8 gate holds; an Igrok value other than "0" or "+" skips every
                ' row.
                If (Not (f2.fAdvantage_loss(u0IT1)) And Not (f2.fAdvantage_loss(v0IT1))) And _
                   (Igrok = "0" Or (Igrok = "+" And o2IT1 = 0)) Then

                    'Механищм отбраковки возможных комбинаций для таблицы vPozicIgrok26:

                    For yInc3 As Integer = 0 To vNumPozicIgrok26 - 1
                        ' Column 2 of a table-26 row is its type t; only types 1, 2, 4 and 12 are
                        ' used, and column 0 must equal x0IT1.
                        t = vPozicIgrok26(yInc3, 2)
                        Select Case t
                            Case 1, 2, 4, 12
                                x2IT1 = vPozicIgrok26(yInc3, 0)
                                If (x2IT1 = x0IT1) Then
                                    ' y2IT1 is read from column 0, so it equals x0IT1; z2IT1
                                    ' (column 1), u2IT1 (column 4) and w2IT1 (column 3) feed the
                                    ' exclusion rules below.
                                    y2IT1 = vPozicIgrok26(yInc3, 0)
                                    z2IT1 = vPozicIgrok26(yInc3, 1)
                                    u2IT1 = vPozicIgrok26(yInc3, 4)
                                    w2IT1 = vPozicIgrok26(yInc3, 3)
                                    If (t = 1 And y2IT1 = 146 And z2IT1 = 161) Then v1 = v1


                                    ' And binds tighter than Or, so there are three alternatives.
                                    ' The first is type 1 with w0IT1 differing from column 6. The
                                    ' second is any type other than 1 and 12, so types 2 and 4
                                    ' always pass. The third is t equal to C_F4 or C_F5, with
                                    ' u2IT1 not w0IT1 and z2IT1 differing from both u0IT1 and
                                    ' v0IT1. Type 12 can pass only through the third alternative.
                                    If (t = 1 And w0IT1 <> vPozicIgrok26(yInc3, 6) Or _
                                        (Not (t = 1) And Not (t = 12) And Not (t = 12)) Or _
                                        ((t = C_F4 Or t = C_F5) And (Not (u2IT1 = w0IT1) And Not (u0IT1 = z2IT1) And Not (v0IT1 = z2IT1)))) Then

                                        ' Second scan over the same table for type-12 rows that
                                        ' start at y0IT1 or z0IT1. The outer row can meet itself
                                        ' here, but a type-12 outer row is then rejected because
                                        ' the equal column-1 values fail the t = u clause.
                                        For yInc1 As Integer = 0 To vNumPozicIgrok26 - 1
                                            u = vPozicIgrok26(yInc1, 2)
                                            Select Case u
                                                Case 12
                                                    x1IT1 = vPozicIgrok26(yInc1, 0)
                                                    ' A column 0 equal to y0IT1 or z0IT1 makes this
                                                    ' row's column 0 the candidate result.
                                                    If (x1IT1 = y0IT1 Or x1IT1 = z0IT1) Then
                                                        x1IT2 = vPozicIgrok26(yInc1, 0)
                                                        y1IT2 = vPozicIgrok26(yInc1, 1)
                                                        ' Column 4 goes into z1IT2 and column 3 into w1IT2;
                                                        ' neither may equal w0IT1.
                                                        z1IT2 = vPozicIgrok26(yInc1, 4)
                                                        w1IT2 = vPozicIgrok26(yInc1, 3)

                                                        ' All four parts must hold. First, w0IT1 must be
                                                        ' absent from columns 3 and 4. Second, if the outer
                                                        ' row is also type 12, the two column-1 values must
                                                        ' differ and f2.fPosRoundPos(y1IT2, z2IT1) must be
                                                        ' False. Third, column 1 must differ from u0IT1 and
                                                        ' v0IT1. Fourth, for a type-1 outer row, column 1
                                                        ' must differ from that row's columns 3 and 4.
                                                        ' Example: an outer t = 2 makes the second and
                                                        ' fourth parts true outright.
                                                        If (Not (w1IT2 = w0IT1) And Not (z1IT2 = w0IT1)) And _
                                                               ((Not (t = u)) Or (t = u And Not (y1IT2 = z2IT1) And Not (f2.fPosRoundPos(y1IT2, z2IT1)))) And _
                                                               Not (u0IT1 = y1IT2) And Not (v0IT1 = y1IT2) And _
                                                               ((Not (t = 1)) Or (t = 1 And Not (y1IT2 = w2IT1) And Not (y1IT2 = u2IT1))) Then

                                                            ' Given the column 0 filter, this always ends with
                                                            ' vFlag1 = 1 and xMin set to the other of y0IT1 and
                                                            ' z0IT1. Example: y0IT1 = 5, z0IT1 = 7 and column 0
                                                            ' = 5 give xMin = 7.
                                                            vFlag1 = 0

                                                            If (vFlag1 = 0) Then
                                                                If (x1IT1 = y0IT1) Then
                                                                    xMin = z0IT1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 0) Then
                                                                If (x1IT1 = z0IT1) Then
                                                                    xMin = y0IT1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            ' Only this leftover value goes to
                                                            ' f2.fAdvantage_loss; if it passes, the scan moves
                                                            ' on to the next type-12 row and then the next outer
                                                            ' row.
                                                            If (vFlag1 = 1) Then
                                                                If (Not (f2.fAdvantage_loss(xMin))) Then
                                                                    ' Stores the inner row's column 0, i.e. whichever of
                                                                    ' y0IT1 or z0IT1 it matched; Exit Sub ends both
                                                                    ' table-26 loops and the table-15 loop.
                                                                    vPozicIgrok = x1IT1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If

                                            End Select
                                        Next yInc1
                                    End If
                                End If
                        End Select
                    Next yInc3
                End If
            Next xInc0
        End If

        '-----------------------Комбинация 47
        If (n = 1) Then
            ' Protivnik side: the same procedure over the Protivnik tables, using
            ' f2.fAdvantage_prize_4Z as the test and Protivnik with column 8 as the per-row gate.
            For xInc0 As Integer = 0 To vNumPozicProtivnik15 - 1
                x0IT1 = vPozicProtivnik15(xInc0, 0)
                y0IT1 = vPozicProtivnik15(xInc0, 1)
                z0IT1 = vPozicProtivnik15(xInc0, 2)
                u0IT1 = vPozicProtivnik15(xInc0, 6)
                v0IT1 = vPozicProtivnik15(xInc0, 7)
                w0IT1 = vPozicProtivnik15(xInc0, 3)

                o2IT1 = vPozicProtivnik15(xInc0, 8)
                If (x0IT1 = 66 And y0IT1 = 67 And z0IT1 = 68) Then v1 = v1

                ' A row is skipped when column 6 or 7 passes f2.fAdvantage_prize_4Z, or when
                ' Protivnik is "+" and column 8 is non-zero; a Protivnik value other than "0" or
                ' "+" skips every row.
                If (Not (f2.fAdvantage_prize_4Z(u0IT1)) And Not (f2.fAdvantage_prize_4Z(v0IT1))) And _
               (Protivnik = "0" Or (Protivnik = "+" And o2IT1 = 0)) Then

                    'Механищм отбраковки возможных комбинаций для таблицы vPozicProtivnik26:

                    For yInc3 As Integer = 0 To vNumPozicProtivnik26 - 1
                        ' Type codes and column meanings are as in the Igrok branch: column 2 is
                        ' the type, and columns 1, 4 and 3 go to z2IT1, u2IT1 and w2IT1.
                        t = vPozicProtivnik26(yInc3, 2)
                        Select Case t
                            Case 1, 2, 4, 12
                                x2IT1 = vPozicProtivnik26(yInc3, 0)
                                If (x2IT1 = x0IT1) Then
                                    y2IT1 = vPozicProtivnik26(yInc3, 0)
                                    z2IT1 = vPozicProtivnik26(yInc3, 1)
                                    u2IT1 = vPozicProtivnik26(yInc3, 4)
                                    w2IT1 = vPozicProtivnik26(yInc3, 3)
                                    If (y2IT1 = 66 And z2IT1 = 50) Then v1 = v1


                                    ' Same precedence as the Igrok branch: types 2 and 4 pass
                                    ' outright, type 1 needs w0IT1 to differ from column 6 unless
                                    ' the C_F4/C_F5 clause applies, and type 12 passes only
                                    ' through that clause.
                                    If (t = 1 And w0IT1 <> vPozicProtivnik26(yInc3, 6) Or _
                                        (Not (t = 1) And Not (t = 12) And Not (t = 12)) Or _
                                        ((t = C_F4 Or t = C_F5) And (Not (u2IT1 = w0IT1) And Not (u0IT1 = z2IT1) And Not (v0IT1 = z2IT1)))) Then

                                        ' Scans the whole table again, including the outer row,
                                        ' and keeps only type-12 rows whose column 0 is y0IT1 or
                                        ' z0IT1.
                                        For yInc1 As Integer = 0 To vNumPozicProtivnik26 - 1
                                            u = vPozicProtivnik26(yInc1, 2)
                                            Select Case u
                                                Case 12
                                                    x1IT1 = vPozicProtivnik26(yInc1, 0)
                                                    If (x1IT1 = y0IT1 Or x1IT1 = z0IT1) Then
                                                        x1IT2 = vPozicProtivnik26(yInc1, 0)
                                                        y1IT2 = vPozicProtivnik26(yInc1, 1)
                                                        z1IT2 = vPozicProtivnik26(yInc1, 4)
                                                        w1IT2 = vPozicProtivnik26(yInc1, 3)
                                                        ' Same exclusions as the Igrok branch: column 1 of
                                                        ' the type-12 row is checked against u0IT1 and
                                                        ' v0IT1, against the outer row's column 1 when both
                                                        ' rows are type 12, and against the outer row's
                                                        ' columns 3 and 4 when that row is type 1.
                                                        If (Not (w1IT2 = w0IT1) And Not (z1IT2 = w0IT1)) And _
                                                               ((Not (t = u)) Or (t = u And Not (y1IT2 = z2IT1) And Not (f2.fPosRoundPos(y1IT2, z2IT1)))) And _
                                                               Not (u0IT1 = y1IT2) And Not (v0IT1 = y1IT2) And _
                                                               ((Not (t = 1)) Or (t = 1 And Not (y1IT2 = w2IT1) And Not (y1IT2 = u2IT1))) Then
                                                            ' vFlag1 always ends at 1 because of the column 0
                                                            ' filter, so xMin is set to the other of y0IT1 and
                                                            ' z0IT1 before the prize test.
                                                            vFlag1 = 0
                                                            If (vFlag1 = 0) Then
                                                                If (x1IT1 = y0IT1) Then
                                                                    xMin = z0IT1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 0) Then
                                                                If (x1IT1 = z0IT1) Then
                                                                    xMin = y0IT1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 1) Then
                                                                ' If f2.fAdvantage_prize_4Z passes for xMin, only
                                                                ' this type-12 row is rejected, and the scan goes
                                                                ' on.
                                                                If (Not (f2.fAdvantage_prize_4Z(xMin))) Then
                                                                    ' Stores the matched y0IT1 or z0IT1 from the
                                                                    ' Protivnik tables into vPozicIgrok and signals
                                                                    ' success through vFlag3.
                                                                    vPozicIgrok = x1IT1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If

                                            End Select
                                        Next yInc1
                                    End If
                                End If
                        End Select
                    Next yInc3
                End If
            Next xInc0
        End If

    End Sub


#End Region

End Class

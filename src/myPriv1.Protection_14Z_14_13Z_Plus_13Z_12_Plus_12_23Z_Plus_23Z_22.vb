' Searches for a chain of linked rows across four position tables and, on the first full match,
' stores the start position in vPozicIgrok and sets vFlag3 to 1. A start is a vPozicProtivnik20
' row that passes two f2 checks and whose column 0 also appears in vPozicProtivnik30. From there
' the chain runs through vPozicProtivnik27, then vPozicProtivnik15, then each of those again, and
' ends in vPozicProtivnik20. Each link is a row whose column 0 equals one of two positions taken
' from the row before it. Along the way, column 3 and 4 values must not repeat in set ways, and
' several positions must make f2.fAdvantage_prize_4Z return False. The tables, their row counts
' and both outputs are shared class fields, so they must be filled before the call, and when no
' chain matches the outputs keep their old values.
Partial Public Class myPriv1


    


    ''' <summary>
    ''' The nested loops run in table order, so the result is the first matching chain found, and
    ''' earlier vPozicProtivnik20 rows take precedence. A row count of zero at any level makes that
    ''' For run no iterations, so nothing below it is tried.
    ''' </summary>
    Private Sub fProtection_14Z_14_13Z_Plus_13Z_12_Plus_12_23Z_Plus_23Z_22_Plus_22_24Z()
        Dim vIdxPozicProtivnik20 As Integer
        ' These flags are declared once for the whole method but set to 0 just before each use, so
        ' no value carries over from one candidate row to the next.
        Dim bFlag6, bFlag8, bFlag10 As Integer


        ' Each vPozicProtivnik20 row is a possible start: column 0 (v14) is the value that ends up
        ' in vPozicIgrok, and column 1 (v24) is tested just below.
        For vIdxPozicProtivnik20 = 0 To vNumPozicProtivnik20 - 1

            ' v13 is a scratch holder for the column 0 value of whatever table the current loop
            ' reads. Deeper loops overwrite it, but every loop reassigns it at the top of each
            ' iteration, so outer comparisons still see their own value.
            Dim v13, vS, v14, v24, v11, v23 As Integer

            v14 = vPozicProtivnik20(vIdxPozicProtivnik20, 0)
            v24 = vPozicProtivnik20(vIdxPozicProtivnik20, 1)
            v11 = vPozicProtivnik20(vIdxPozicProtivnik20, 3)
            v23 = vPozicProtivnik20(vIdxPozicProtivnik20, 4)
            vS = vPozicProtivnik20(vIdxPozicProtivnik20, 5)

            ' VB's And does not short-circuit, so both f2 calls run for every row. The start is
            ' kept only when f2.fPosRoundPos(v14, v24) is True and f2.fAdvantage_prize_4Z(v24) is
            ' False.
            If f2.fPosRoundPos(v14, v24) = True And f2.fAdvantage_prize_4Z(v24) = False Then
                Dim vIdxPozicProtivnik30, vIdxPozicProtivnik27, vIdxPozicProtivnik15 As Integer

                ' Only column 0 of vPozicProtivnik30 is read, so this loop is an existence test
                ' for v14. If v14 appears in several rows, the whole deeper search repeats once
                ' per row, with the same inputs and the same outcome.
                For vIdxPozicProtivnik30 = 0 To vNumPozicProtivnik30 - 1
                    v13 = vPozicProtivnik30(vIdxPozicProtivnik30, 0)
                    If v13 = v14 Then
                        ' Every vPozicProtivnik27 row whose column 0 equals v14 is a first link.
                        ' Its columns 1 and 2 (v27_2, v12) are the positions the next table must
                        ' match. Its columns 3 and 4 (v11_27_2, v11_2) are the pair that later
                        ' rows are checked against.
                        For vIdxPozicProtivnik27 = 0 To vNumPozicProtivnik27 - 1
                            v13 = vPozicProtivnik27(vIdxPozicProtivnik27, 0)
                            If v13 = v14 Then
                                Dim v27_1, v27_2, v12 As Integer
                                Dim bFlag1 As Integer


                                v27_1 = vPozicProtivnik27(vIdxPozicProtivnik27, 0)
                                v27_2 = vPozicProtivnik27(vIdxPozicProtivnik27, 1)
                                v12 = vPozicProtivnik27(vIdxPozicProtivnik27, 2)
                                Dim v11_27_2, v11_2 As Integer
                                v11_27_2 = vPozicProtivnik27(vIdxPozicProtivnik27, 3)
                                v11_2 = vPozicProtivnik27(vIdxPozicProtivnik27, 4)


                                If True Then

                                    ' A vPozicProtivnik15 row links when its column 0 equals
                                    ' either v27_2 or v12. For example, with v27_2 = 5 and v12 =
                                    ' 9, only rows starting with 5 or 9 go on.
                                    For vIdxPozicProtivnik15 = 0 To vNumPozicProtivnik15 - 1
                                        v13 = vPozicProtivnik15(vIdxPozicProtivnik15, 0)
                                        If v13 = v27_2 Or v13 = v12 Then
                                            Dim v15_1, v15_2, v23t As Integer
                                            Dim v11_3, v12t, v23t2 As Integer

                                            v15_1 = vPozicProtivnik15(vIdxPozicProtivnik15, 0)
                                            v15_2 = vPozicProtivnik15(vIdxPozicProtivnik15, 1)
                                            v23t = vPozicProtivnik15(vIdxPozicProtivnik15, 2)

                                            v12t = vPozicProtivnik15(vIdxPozicProtivnik15, 6)
                                            v23t2 = vPozicProtivnik15(vIdxPozicProtivnik15, 7)

                                            ' The link is accepted only when this column 3 value
                                            ' (v11_3) differs from both v11_27_2 and v11_2, and
                                            ' f2.fAdvantage_prize_4Z returns False for both column
                                            ' 6 (v12t) and column 7 (v23t2).
                                            v11_3 = vPozicProtivnik15(vIdxPozicProtivnik15, 3)

                                            'ok
                                            If v11_3 <> v11_27_2 And v11_3 <> v11_2 And f2.fAdvantage_prize_4Z(v12t) = False And f2.fAdvantage_prize_4Z(v23t2) = False Then
                                                Dim v13_2 As Integer 'extract position instead
                                                'ok

                                                bFlag1 = 0
                                                If bFlag1 = 0 Then
                                                    If v13 = v27_2 Then 'v2 extract position
                                                        v13_2 = v12
                                                        bFlag1 = 1
                                                    End If
                                                End If
                                                If bFlag1 = 0 Then
                                                    If v13 = v12 Then 'v12 extract position
                                                        v13_2 = v27_2
                                                        bFlag1 = 1
                                                    End If
                                                End If
                                                'ok
                                                If bFlag1 = 1 Then
                                                    If True Then
                                                        Dim vIdxPozicProtivnik27t As Integer
                                                        'ok
                                                        For vIdxPozicProtivnik27t = 0 To vNumPozicProtivnik27 - 1
                                                            v13 = vPozicProtivnik27(vIdxPozicProtivnik27t, 0)
                                                            If v13 = v15_2 Or v13 = v23t Then
                                                                Dim v27_1t, v27_2t, v12t2 As Integer

                                                                v27_1t = vPozicProtivnik27(vIdxPozicProtivnik27t, 0)
                                                                v27_2t = vPozicProtivnik27(vIdxPozicProtivnik27t, 1)
                                                                v12t2 = vPozicProtivnik27(vIdxPozicProtivnik27t, 2)

                                                                Dim v11_27_2t, v11_2t As Integer
                                                                v11_27_2t = vPozicProtivnik27(vIdxPozicProtivnik27t, 3)
                                                                v11_2t = vPozicProtivnik27(vIdxPozicProtivnik27t, 4)

                                                                ' And binds tighter than Or in VB, so this tests
                                                                ' whether the new row's columns 3 and 4 hold the
                                                                ' same two values as the first vPozicProtivnik27
                                                                ' row, in either order. With v11_27_2 = 3 and v11_2
                                                                ' = 7, the pairs (3, 7) and (7, 3) both fall into
                                                                ' the empty branch and the row is skipped. Any other
                                                                ' row goes on only when neither of its two values
                                                                ' equals v11_3.
                                                                If v11_27_2t = v11_27_2 And v11_2t = v11_2 Or v11_27_2t = v11_2 And v11_2t = v11_27_2 Then
                                                                    'not ok check all positions
                                                                ElseIf (v11_27_2t <> v11_3 And v11_2t <> v11_3) = True Then
                                                                    'ok
                                                                    Dim v13_3 As Integer

                                                                    bFlag6 = 0
                                                                    If bFlag6 = 0 Then
                                                                        If v13 = v15_2 Then 'v2 extract position
                                                                            v13_3 = v23t
                                                                            bFlag6 = 1
                                                                        End If
                                                                    End If
                                                                    If bFlag6 = 0 Then
                                                                        If v13 = v23t Then 'v12 extract position
                                                                            v13_3 = v15_2
                                                                            bFlag6 = 1
                                                                        End If
                                                                    End If
                                                                    If bFlag6 = 1 Then
                                                                        If True Then
                                                                            'ok
                                                                            Dim vIdxPozicProtivnik15t As Integer
                                                                            ' A second vPozicProtivnik15 link is matched against
                                                                            ' column 1 (v27_2t) or column 2 (v12t2) of the
                                                                            ' second vPozicProtivnik27 row, the same way as the
                                                                            ' first link.
                                                                            For vIdxPozicProtivnik15t = 0 To vNumPozicProtivnik15 - 1
                                                                                v13 = vPozicProtivnik15(vIdxPozicProtivnik15t, 0)
                                                                                If v13 = v27_2t Or v13 = v12t2 Then
                                                                                    Dim v15_1t, v15_2t, v23tt As Integer

                                                                                    v15_1t = vPozicProtivnik15(vIdxPozicProtivnik15t, 0)
                                                                                    v15_2t = vPozicProtivnik15(vIdxPozicProtivnik15t, 1)
                                                                                    v23tt = vPozicProtivnik15(vIdxPozicProtivnik15t, 2)

                                                                                    Dim v11_3t, v12tt, v23ttt2 As Integer

                                                                                    v11_3t = vPozicProtivnik15(vIdxPozicProtivnik15t, 3)

                                                                                    v12tt = vPozicProtivnik15(vIdxPozicProtivnik15t, 6)
                                                                                    v23ttt2 = vPozicProtivnik15(vIdxPozicProtivnik15t, 7)

                                                                                    ' This row's column 3 value must differ from v11_3
                                                                                    ' and from both values of the second
                                                                                    ' vPozicProtivnik27 row. As before, columns 6 and 7
                                                                                    ' must both give False from f2.fAdvantage_prize_4Z.
                                                                                    If (v11_3t <> v11_3 And v11_3t <> v11_27_2t And v11_3t <> v11_2t) And f2.fAdvantage_prize_4Z(v12tt) = False And f2.fAdvantage_prize_4Z(v23ttt2) = False Then
                                                                                        'ok
                                                                                        Dim v13_4 As Integer
                                                                                        bFlag8 = 0
                                                                                        If bFlag8 = 0 Then
                                                                                            If v13 = v27_2t Then 'v2 extract position
                                                                                                v13_4 = v12t2
                                                                                                bFlag8 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If bFlag8 = 0 Then
                                                                                            If v13 = v12t2 Then 'v12 extract position
                                                                                                v13_4 = v27_2t
                                                                                                bFlag8 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If bFlag8 = 1 Then
                                                                                            If True Then
                                                                                                Dim vIdxPozicProtivnik20t As Integer
                                                                                                ' The chain closes in vPozicProtivnik20, matching
                                                                                                ' column 0 against column 1 (v15_2t) or column 2
                                                                                                ' (v23tt) of the second vPozicProtivnik15 row. The
                                                                                                ' matched row's column 1 must then give False from
                                                                                                ' f2.fAdvantage_prize_4Z.
                                                                                                For vIdxPozicProtivnik20t = 0 To vNumPozicProtivnik20 - 1
                                                                                                    v13 = vPozicProtivnik20(vIdxPozicProtivnik20t, 0)
                                                                                                    If v13 = v15_2t Or v13 = v23tt Then
                                                                                                        Dim v20_1t, v20_2t, v11_2tt, v11_3tt, v23_2tt As Integer

                                                                                                        v20_1t = vPozicProtivnik20(vIdxPozicProtivnik20t, 0)
                                                                                                        v20_2t = vPozicProtivnik20(vIdxPozicProtivnik20t, 1)
                                                                                                        v11_2tt = vPozicProtivnik20(vIdxPozicProtivnik20t, 3)
                                                                                                        v11_3tt = vPozicProtivnik20(vIdxPozicProtivnik20t, 4)
                                                                                                        v23_2tt = vPozicProtivnik20(vIdxPozicProtivnik20t, 5)

                                                                                                        'ok
                                                                                                        If f2.fAdvantage_prize_4Z(v20_2t) = False Then
                                                                                                            Dim v20_3 As Integer
                                                                                                            ' v20_3 becomes whichever of v15_2t and v23tt did
                                                                                                            ' not match column 0. With v15_2t = 4 and v23tt = 8,
                                                                                                            ' a row starting with 4 gives v20_3 = 8, and a row
                                                                                                            ' starting with 8 gives 4. The row passed the match
                                                                                                            ' test, so one branch always sets bFlag10. When both
                                                                                                            ' values are equal, the first branch wins and v20_3
                                                                                                            ' equals that same value.
                                                                                                            bFlag10 = 0
                                                                                                            If bFlag10 = 0 Then
                                                                                                                If v13 = v15_2t Then 'v2 extract position
                                                                                                                    v20_3 = v23tt
                                                                                                                    bFlag10 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If bFlag10 = 0 Then
                                                                                                                If v13 = v23tt Then 'v12 extract position
                                                                                                                    v20_3 = v15_2t
                                                                                                                    bFlag10 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If bFlag10 = 1 Then
                                                                                                                If f2.fAdvantage_prize_4Z(v20_3) = False Then
                                                                                                                    ' f2.fCourseIsResolved_2 is called with the start
                                                                                                                    ' position v14 and the constant 2 only after every
                                                                                                                    ' other test has passed. When it returns False, the
                                                                                                                    ' loops go on to the next candidates rather than
                                                                                                                    ' stopping.
                                                                                                                    If f2.fCourseIsResolved_2(v14, 2) Then
                                                                                                                        ' On success the output is the start position v14
                                                                                                                        ' from the outer row, not a value from the closing
                                                                                                                        ' row, and vFlag3 is set to 1 with it. Exit Sub then
                                                                                                                        ' leaves all the loops, so the first match found is
                                                                                                                        ' the one kept.
                                                                                                                        vPozicIgrok = v14 'add to priority
                                                                                                                        vFlag3 = 1
                                                                                                                        Exit Sub
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                Next vIdxPozicProtivnik20t
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next vIdxPozicProtivnik15t
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next vIdxPozicProtivnik27t
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next vIdxPozicProtivnik15
                                End If
                            End If
                        Next vIdxPozicProtivnik27
                    End If
                Next vIdxPozicProtivnik30
            End If
        Next vIdxPozicProtivnik20

    End Sub


End Class

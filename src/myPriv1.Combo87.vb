' Searches three position tables for a chain of linked rows and, on the first chain found, stores
' the starting card in vPozicIgrok and sets vFlag3 to 1. The argument picks the tables: 2 walks
' vPozicIgrok20/24/27 with f2.fAdvantage_loss as the filter, 1 walks vPozicProtivnik20/24/27 with
' f2.fAdvantage_prize_4Z, and any other value does nothing. In each branch a row of the 20 table
' is joined to 24 rows by column 0, those to 27 rows by the 24 row's column 1, and those back to
' 20 rows by the 27 row's column 1 or 2. The tables and their counts are shared class state that
' must be filled before the call. If no chain is found, vPozicIgrok and vFlag3 keep the values
' they had.
Partial Public Class myPriv1
    Private Sub fCombo87(ByVal n As Integer)
        Dim v16 As Integer

        If n = 2 Then
            ' The outer loop reads columns 0, 1, 3, 4 and 5 of each 20 row, but not column 2. A
            ' count of zero skips the whole branch.
            For vI As Integer = 0 To vNumPozicIgrok20 - 1
                Dim v1 As Integer = vPozicIgrok20(vI, 0)
                Dim vPrize20 As Integer = vPozicIgrok20(vI, 1)
                Dim vGates20 As Integer = vPozicIgrok20(vI, 3)
                Dim vGates23 As Integer = vPozicIgrok20(vI, 4)
                Dim vGates26 As Integer = vPozicIgrok20(vI, 5)
                ' Rows whose column 1 value makes f2.fAdvantage_loss return True are passed over
                ' before any inner search.
                If Not f2.fAdvantage_loss(vPrize20) Then
                    Dim fl As Boolean = True
                    If fl Then
                        For vI1 As Integer = 0 To vNumPozicIgrok24 - 1
                            Dim vCard1 As Integer = vPozicIgrok24(vI1, 0)
                            Select Case vCard1
                                ' Only 24 rows whose column 0 equals the outer row's column 0 go
                                ' on. Several such rows are each tried in order.
                                Case v1
                                    'попали на 4 из колоды
                                    Dim vPrize24 As Integer = vPozicIgrok24(vI1, 1)
                                    Dim vGates23_1 As Integer = vPozicIgrok24(vI1, 4)
                                    Dim vGates26_1 As Integer = vPozicIgrok24(vI1, 5)
                                    Dim vGates1 As Integer = vPozicIgrok24(vI1, 2)
                                    Dim vGates2 As Integer = vPozicIgrok24(vI1, 3)
                                    Dim v10 As Integer = vPozicIgrok24(vI1, 0)
                                    ' The 24 row's columns 2 and 3 must equal, in this order, one
                                    ' of three ordered pairs from the outer row's columns (3,4),
                                    ' (4,5) or (3,5). Example: outer values 3, 5, 7 with vGates1 =
                                    ' 5 and vGates2 = 7 pass through the second pair, but vGates1
                                    ' = 7 and vGates2 = 5 fail every pair. And and Or do not
                                    ' short-circuit, so both filter calls run even when the pair
                                    ' test already fails.
                                    If ((vGates20 = vGates1 And vGates23 = vGates2) Or (vGates23 = vGates1 And vGates26 = vGates2) Or (vGates20 = vGates1 And vGates26 = vGates2)) And Not f2.fAdvantage_loss(vGates23_1) And Not f2.fAdvantage_loss(vGates26_1) Then
                                        fl = True
                                    Else
                                        fl = False
                                    End If
                                    If fl Then
                                        Dim fl1 As Boolean = True
                                        If fl1 Then
                                            For vI2 As Integer = 0 To vNumPozicIgrok27 - 1
                                                Dim vCard2 As Integer = vPozicIgrok27(vI2, 0)
                                                Select Case vCard2
                                                    ' Joins to 27 rows whose column 0 equals the 24
                                                    ' row's column 1.
                                                    Case vPrize24
                                                        '11 игрока на приз игрока из колоды или 4
                                                        Dim v11 As Integer = vPozicIgrok27(vI2, 0)
                                                        Dim vPrize27 As Integer = vPozicIgrok27(vI2, 1)
                                                        Dim vGates1_1 As Integer = vPozicIgrok27(vI2, 2)
                                                        Dim vGates2_2 As Integer = vPozicIgrok27(vI2, 3)
                                                        Dim v12 As Integer = vPozicIgrok27(vI2, 4)
                                                        ' Rejects the 27 row when either of the 24 row's
                                                        ' columns 2 and 3 equals either of the 27 row's
                                                        ' columns 3 and 4. Example: vGates1 = 5 and vGates2
                                                        ' = 7, with 27 columns 3 and 4 holding 2 and 7,
                                                        ' fails on vGates2 = v12.
                                                        If Not (vGates1 = vGates2_2) And Not (vGates1 = v12) And Not (vGates2 = vGates2_2) And Not (vGates2 = v12) Then
                                                            fl1 = True
                                                        Else
                                                            fl1 = False
                                                        End If
                                                        If fl1 Then
                                                            Dim fl2 As Boolean = True
                                                            If fl2 Then

                                                                ' Rescans the whole 20 table from the start, so the
                                                                ' outer row itself can match here.
                                                                For vI3 As Integer = 0 To vNumPozicIgrok20 - 1
                                                                    Dim vCardx As Integer = vPozicIgrok20(vI3, 0)

                                                                    Select Case vCardx
                                                                        ' A row matches when its column 0 equals either the
                                                                        ' 27 row's column 1 or its column 2.
                                                                        Case vPrize27, vGates1_1

                                                                            Dim v13 As Integer = vPozicIgrok20(vI3, 0)
                                                                            Dim vPrize20_1 As Integer = vPozicIgrok20(vI3, 1)
                                                                            Dim vGates20_1 As Integer = vPozicIgrok20(vI3, 3)
                                                                            Dim vGates23_1_1 As Integer = vPozicIgrok20(vI3, 4)
                                                                            Dim vGates23_6 As Integer = vPozicIgrok20(vI3, 5)

                                                                            ' The matched row's column 1 goes through the same
                                                                            ' filter as the outer row's column 1.
                                                                            If Not f2.fAdvantage_loss(vPrize20_1) Then
                                                                                ' v16 takes the other of the two values: the card
                                                                                ' matched vPrize27, so v16 is vGates1_1. When
                                                                                ' vPrize27 and vGates1_1 are equal, this line wins
                                                                                ' and v16 equals the card itself.
                                                                                Dim f As Integer = 0 : If f = 0 Then If vCardx = vPrize27 Then v16 = vGates1_1 : f = 1
                                                                                If f = 0 Then If vCardx = vGates1_1 Then v16 = vPrize27 : f = 1
                                                                                ' The first success in loop order ends the whole
                                                                                ' method. vPozicIgrok gets the outermost row's
                                                                                ' column 0, not the card found in this innermost
                                                                                ' loop.
                                                                                If f = 1 Then If Not f2.fAdvantage_loss(v16) Then vPozicIgrok = v1 : vFlag3 = 1 : Exit Sub
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        End If
        ' Runs the same search over the vPozicProtivnik tables, with f2.fAdvantage_prize_4Z in
        ' place of f2.fAdvantage_loss at every filter point.
        If n = 1 Then
            For vI As Integer = 0 To vNumPozicProtivnik20 - 1
                Dim v1 As Integer = vPozicProtivnik20(vI, 0)
                Dim vPrize20 As Integer = vPozicProtivnik20(vI, 1)
                Dim vGates20 As Integer = vPozicProtivnik20(vI, 3)
                Dim vGates23 As Integer = vPozicProtivnik20(vI, 4)
                Dim vGates26 As Integer = vPozicProtivnik20(vI, 5)
                ' Outer rows are filtered on column 1, as in the other branch.
                If Not f2.fAdvantage_prize_4Z(vPrize20) Then
                    Dim fl As Boolean = True
                    If fl Then
                        For vI1 As Integer = 0 To vNumPozicProtivnik24 - 1
                            Dim vCard1 As Integer = vPozicProtivnik24(vI1, 0)
                            Select Case vCard1
                                Case v1
                                    'попали на 4 из колоды
                                    Dim vPrize24 As Integer = vPozicProtivnik24(vI1, 1)
                                    Dim vGates23_1 As Integer = vPozicProtivnik24(vI1, 4)
                                    Dim vGates26_1 As Integer = vPozicProtivnik24(vI1, 5)
                                    Dim vGates1 As Integer = vPozicProtivnik24(vI1, 2)
                                    Dim vGates2 As Integer = vPozicProtivnik24(vI1, 3)
                                    Dim v10 As Integer = vPozicProtivnik24(vI1, 0)
                                    ' Uses the same ordered-pair test as the other branch, and
                                    ' both filter calls again run whatever the pair result.
                                    If ((vGates20 = vGates1 And vGates23 = vGates2) Or (vGates23 = vGates1 And vGates26 = vGates2) Or (vGates20 = vGates1 And vGates26 = vGates2)) And Not f2.fAdvantage_prize_4Z(vGates23_1) And Not f2.fAdvantage_prize_4Z(vGates26_1) Then
                                        fl = True
                                    Else
                                        fl = False
                                    End If
                                    If fl Then
                                        Dim fl1 As Boolean = True
                                        If fl1 Then
                                            For vI2 As Integer = 0 To vNumPozicProtivnik27 - 1
                                                Dim vCard2 As Integer = vPozicProtivnik27(vI2, 0)
                                                Select Case vCard2
                                                    Case vPrize24
                                                        '11 игрока на приз игрока из колоды или 4
                                                        Dim v11 As Integer = vPozicProtivnik27(vI2, 0)
                                                        Dim vPrize27 As Integer = vPozicProtivnik27(vI2, 1)
                                                        Dim vGates1_1 As Integer = vPozicProtivnik27(vI2, 2)
                                                        Dim vGates2_2 As Integer = vPozicProtivnik27(vI2, 3)
                                                        Dim v12 As Integer = vPozicProtivnik27(vI2, 4)
                                                        ' Applies the same four-way inequality between the
                                                        ' 24 row's columns 2 and 3 and the 27 row's columns
                                                        ' 3 and 4.
                                                        If Not (vGates1 = vGates2_2) And Not (vGates1 = v12) And Not (vGates2 = vGates2_2) And Not (vGates2 = v12) Then
                                                            fl1 = True
                                                        Else
                                                            fl1 = False
                                                        End If
                                                        If fl1 Then
                                                            Dim fl2 As Boolean = True
                                                            If fl2 Then

                                                                For vI3 As Integer = 0 To vNumPozicProtivnik20 - 1
                                                                    Dim vCardx As Integer = vPozicProtivnik20(vI3, 0)

                                                                    Select Case vCardx
                                                                        Case vPrize27, vGates1_1

                                                                            Dim v13 As Integer = vPozicProtivnik20(vI3, 0)
                                                                            Dim vPrize20_1 As Integer = vPozicProtivnik20(vI3, 1)
                                                                            Dim vGates20_1 As Integer = vPozicProtivnik20(vI3, 3)
                                                                            Dim vGates23_1_1 As Integer = vPozicProtivnik20(vI3, 4)
                                                                            Dim vGates23_6 As Integer = vPozicProtivnik20(vI3, 5)

                                                                            If Not f2.fAdvantage_prize_4Z(vPrize20_1) Then
                                                                                Dim f As Integer = 0 : If f = 0 Then If vCardx = vPrize27 Then v16 = vGates1_1 : f = 1
                                                                                If f = 0 Then If vCardx = vGates1_1 Then v16 = vPrize27 : f = 1
                                                                                ' A hit here also writes vPozicIgrok, the same field
                                                                                ' the n = 2 branch sets, together with vFlag3 = 1.
                                                                                If f = 1 Then If Not f2.fAdvantage_prize_4Z(v16) Then vPozicIgrok = v1 : vFlag3 = 1 : Exit Sub
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        End If
    End Sub
End Class

' Searches the position tables in myGlobalData for a chain of linked rows and, at the first full
' match, stores a position in vPozicIgrok, sets vFlag3 to 1 and returns at once. The search nests
' in a fixed order: pairs of vPozicIgrok20 rows that share a value among columns 3 to 5, then a
' linked pair of vPozicIgrok24 rows, then vPozicIgrok15 rows tied to the first vPozicIgrok20 row,
' and last vPozicProtivnik30 rows. At each stage the candidate positions must give False from
' f2.fAdvantage_loss before the search goes deeper. When no chain matches, vPozicIgrok and vFlag3
' keep whatever values they had before the call. myGlobalData.vPos1_1 is used as scratch along the
' way, so after the call it holds the last row value that was read.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	Private Sub fProtection_Combo18()
		' Holds column 0 of the inner vPozicIgrok20 row, the row compared against the outer one.
		Dim vTempAtacujIgrok As Integer
		' Holds column 0 of the outer vPozicIgrok20 row, the position that the vPozicIgrok15 stage
		' later looks for.
		Dim vTempDostupnPoziciaIgrok13 As Integer
		Dim i, j, k As Integer
		Dim x, y, z As Integer
		Dim i0 As Integer = 0

' These locals cache table cells for the current row of each loop, so each value is read once and
' compared many times further down.
Dim i1, i2, i3, i4, i5, i6, i7, i8, i9, i10, i11, i12, i13, i14, i15, i16, i17, i18, i19, i20, i21, i22, i23, i24, i25, i26, i27, i28, i29, i30, i31, i32, i33, i34, i35, i36, i37 As Integer

'Atacuj igroka ,k , ako ima 3 jagody vertikala, + ,i,t,institucia, prazdna stanica

'vljagni figura na prazdna pozicia zavreme ataky
'fProtection_Combo18 ima 3 varianty prazdna pozicia,
'vertikala,i,t

For i7 = i0 To myGlobalData.vNumPozicIgrok20 - 1 'dostupne pozicii igrok20
    ' Columns 0 and 1 of the outer row are the two positions that must pass the fAdvantage_loss
    ' test. Columns 3, 4 and 5 form the set of three values that later stages compare against.
    vTempDostupnPoziciaIgrok13 = myGlobalData.vPozicIgrok20(i7, 0)
    i12 = myGlobalData.vPozicIgrok20(i7, 1)
    i20 = myGlobalData.vPozicIgrok20(i7, 3)
    i23 = myGlobalData.vPozicIgrok20(i7, 4)
    i26 = myGlobalData.vPozicIgrok20(i7, 5)
        'proverka dali dostupni pozicii za blokadu su prazdni
    If f2.fAdvantage_loss(vTempDostupnPoziciaIgrok13) = False And f2.fAdvantage_loss(i12) = False Then
        ' The inner loop scans the same table, so every ordered pair of rows with different column
        ' 0 values is tried, in both orders.
        For i8 = 0 To myGlobalData.vNumPozicIgrok20 - 1 'protivnik na dostupni pozicii
            vTempAtacujIgrok = myGlobalData.vPozicIgrok20(i8, 0)
            i34 = myGlobalData.vPozicIgrok20(i8, 1)
            i35 = myGlobalData.vPozicIgrok20(i8, 3)
            i36 = myGlobalData.vPozicIgrok20(i8, 4)
            i37 = myGlobalData.vPozicIgrok20(i8, 5)
            'proverka na protivnik
            If vTempAtacujIgrok <> vTempDostupnPoziciaIgrok13 Then
                ' i1 is set when one of the inner row's columns 3 to 5 is in the outer set. The
                ' checks run in column order and stop at the first hit, so z is that shared value
                ' and x, y are the inner row's other two. Example: outer 7, 12, 19 and inner 5,
                ' 19, 8 miss on 5 and hit on 19, giving z = 19, x = 5, y = 8.
                i1 = 0 'faktura
                If i1 = 0 Then
                    Select Case i35
                        Case Is = i20, i23, i26
                            i1 = 1
                            x = i36
                            y = i37
                            z = i35
                        Case Else
                    End Select
                End If
                If i1 = 0 Then
                    Select Case i36
                        Case Is = i20, i23, i26
                            i1 = 1
                            x = i35
                            y = i37
                            z = i36
                        Case Else
                    End Select
                End If
                If i1 = 0 Then
                    Select Case i37
                        Case Is = i20, i23, i26
                            i1 = 1
                            x = i35
                            y = i36
                            z = i37
                        Case Else
                    End Select
                End If

                ' Only a pair that shares a value goes on to the vPozicIgrok24 stage, so x, y and
                ' z are never read while they still hold values from an earlier pair.
                If i1 = 1 Then
                        'obrabotka na butov na 24
                    For i11 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        i13 = myGlobalData.vPozicIgrok24(i11, 0)
                        i16 = myGlobalData.vPozicIgrok24(i11, 1)
                        i21 = myGlobalData.vPozicIgrok24(i11, 4)
                        i24 = myGlobalData.vPozicIgrok24(i11, 5)
                        i2 = myGlobalData.vPozicIgrok24(i11, 2)
                        i17 = myGlobalData.vPozicIgrok24(i11, 3)
                        i5 = myGlobalData.vPozicIgrok24(i11, 6)

                        ' k marks a vPozicIgrok24 row whose column 2 or column 3 equals the shared
                        ' value z. Columns 4 to 6 are kept for the linked-row checks below.
                        k = 0 'faktura
                        If k = 0 Then
                            Select Case i2
                                Case Is = z
                                    k = 1
                            End Select
                        End If

                        If k = 0 Then
                        Select Case i17
                            Case Is = z
                                k = 1
                        End Select
                        End If

                        If k = 1 Then
                            ' All four positions of this row, columns 0, 1, 4 and 5, must give
                            ' False before a linked row is looked for.
                            If f2.fAdvantage_loss(i13) = False And f2.fAdvantage_loss(i16) = False And f2.fAdvantage_loss(i21) = False And f2.fAdvantage_loss(i24) = False Then
                                For i14 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(i14, 0)
                                    ' Rows whose column 0 equals i13 are skipped here, so the Case
                                    ' i13, i16 below only matches rows whose column 0 equals i16,
                                    ' the second position of the first vPozicIgrok24 row.
                                    If myGlobalData.vPos1_1 <> i13 Then
                                        Select Case myGlobalData.vPos1_1
                                            Case Is = i13, i16

                                                i22 = myGlobalData.vPozicIgrok24(i14, 0)
                                                i25 = myGlobalData.vPozicIgrok24(i14, 1)
                                                i27 = myGlobalData.vPozicIgrok24(i14, 4)
                                                i29 = myGlobalData.vPozicIgrok24(i14, 5)
                                                i3 = myGlobalData.vPozicIgrok24(i14, 2)
                                                i18 = myGlobalData.vPozicIgrok24(i14, 3)
                                                i6 = myGlobalData.vPozicIgrok24(i14, 6)

                                                ' i10 is set when column 2 or 3 of the linked row is
                                                ' another member of the outer set. z is excluded so
                                                ' the value that already tied the first row is not
                                                ' counted a second time.
                                                i10 = 0 'faktura
                                                If i10 = 0 Then
                                                    If i3 <> z Then
                                                        Select Case i3
                                                            Case Is = i20, i23, i26
                                                                i10 = 1
                                                        End Select
                                                    End If
                                                End If
                                                If i10 = 0 Then
                                                    If i18 <> z Then
                                                        Select Case i18
                                                            Case Is = i20, i23, i26
                                                                i10 = 1
                                                        End Select
                                                    End If
                                                End If

                                                ' When Igrok is "0", any linked pair passes. When
                                                ' Igrok is "+", column 6 of either vPozicIgrok24 row
                                                ' must also be 1. Example: with Igrok "+", i5 = 0
                                                ' and i6 = 1, the test passes.
                                                If i10 = 1 And (Igrok = "0" Or (Igrok = "+" And (i5 = 1 Or i6 = 1))) Then

                                                    ' The linked row's columns 0, 1, 4 and 5 get the
                                                    ' same four-way fAdvantage_loss test as the first
                                                    ' row.
                                                    If f2.fAdvantage_loss(i22) = False And f2.fAdvantage_loss(i25) = False And f2.fAdvantage_loss(i27) = False And f2.fAdvantage_loss(i29) = False Then

                                                        ' Only vPozicIgrok15 rows whose column 0 is one of
                                                        ' the outer row's two positions are examined.
                                                        For i19 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i19, 0)
                                                            Select Case myGlobalData.vPos1_1
                                                                Case Is = vTempDostupnPoziciaIgrok13, i12

                                                                    i15 = myGlobalData.vPozicIgrok15(i19, 3)
                                                                    i28 = myGlobalData.vPozicIgrok15(i19, 1)
                                                                    i4 = myGlobalData.vPozicIgrok15(i19, 2)
                                                                    i30 = myGlobalData.vPozicIgrok15(i19, 6)
                                                                    i31 = myGlobalData.vPozicIgrok15(i19, 7)
                                                                    i32 = myGlobalData.vPozicIgrok15(i19, 0)

                                                                    ' i9 requires column 3 of the vPozicIgrok15 row to
                                                                    ' equal x or y, the inner vPozicIgrok20 row's values
                                                                    ' outside the shared one. i requires column 6 or 7
                                                                    ' to equal column 4 or 5 of the linked vPozicIgrok24
                                                                    ' row.
                                                                    i9 = 0 'faktura
                                                                    If i9 = 0 Then
                                                                        Select Case i15
                                                                            Case Is = x, y
                                                                                i9 = 1
                                                                        End Select
                                                                    End If
                                                                    i = 0 'faktura
                                                                    If i = 0 Then
                                                                        Select Case i30
                                                                            Case Is = i27, i29
                                                                                i = 1
                                                                        End Select
                                                                    End If
                                                                    If i = 0 Then
                                                                        Select Case i31
                                                                            Case Is = i27, i29
                                                                                i = 1
                                                                        End Select
                                                                    End If

                                                                    'step 11 dali ot butovi figuri 24 ima atakujasti na vtori redovi
                                                                    If i9 = 1 And i = 1 Then
                                                                        ' Both column 6 and column 7 of the vPozicIgrok15
                                                                        ' row must give False before the last table is
                                                                        ' scanned.
                                                                        If f2.fAdvantage_loss(i30) = False And f2.fAdvantage_loss(i31) = False Then

                                                                            ' Looks for vPozicProtivnik30 rows whose column 0
                                                                            ' equals column 1 or column 2 of the current
                                                                            ' vPozicIgrok15 row.
                                                                            For i33 = 0 To myGlobalData.vNumPozicProtivnik30 - 1

                                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(i33, 0)

                                                                                Select Case myGlobalData.vPos1_1
                                                                                    Case Is = i28, i4
                                                                                        ' j takes the other cell of that pair. Example: with
                                                                                        ' column 1 = 40 and column 2 = 41, a
                                                                                        ' vPozicProtivnik30 row at 41 gives j = 40. If both
                                                                                        ' columns hold the same value, j equals that value.
                                                                                        If myGlobalData.vPos1_1 = i28 Then
                                                                                            j = i4

                                                                                        End If
                                                                                        If myGlobalData.vPos1_1 = i4 Then
                                                                                            j = i28

                                                                                        End If
                                                                                        'step 12 proverka kvadrata na pozicia 30 da li ima prazdna kletka
                                                                                        If f2.fAdvantage_loss(j) = False Then
                                                                                            ' The first chain to reach this point wins. The
                                                                                            ' matched vPozicProtivnik30 position is stored and
                                                                                            ' vFlag3 is set, then Exit Sub leaves every loop, so
                                                                                            ' later candidates are never examined.
                                                                                            vPozicIgrok = myGlobalData.vPos1_1
                                                                                            vFlag3 = 1

                                                                                            Exit Sub

                                                                                        End If
                                                                                End Select
                                                                            Next i33

                                                                        End If


                                                                    End If

                                                            End Select

                                                        Next i19

                                                    End If

                                                End If
                                        End Select

                                    End If
                                Next i14
                            End If
                        End If




                    Next i11
                End If

            End If
        Next i8


    End If
Next i7

End Sub
	
End Class

' Searches the move tables held in myGlobalData for a chain of linked rows. On the first chain
' that passes every check, it records one move in myGlobalData.vPozicIgrok and sets vFlag3 to 1.
' The only method, fCombo76, takes n. With n = 2 it walks the vPozicIgrok13, 20, 15 and 24 arrays
' (tables 13, 20, 15 and 24 below), with n = 1 the matching vPozicProtivnik arrays, and with any
' other n it does nothing. Rows are linked by matching a row's first column against values taken
' from earlier rows. Each candidate value is screened through calls on f2 before the search goes
' deeper. The tables and their counts are only read, and the two result fields are the only shared
' state written.
Partial Public Class myPriv1

    ''' <summary>
    ''' Nothing is returned directly: success shows in vFlag3 and the chosen move in
    ''' myGlobalData.vPozicIgrok. On failure neither is touched, and since this method never resets
    ''' vFlag3, a 1 left by an earlier call survives a failed search. The loops nest table 13
    ''' outermost, then 20, 15, 24 and 15 again. The first full match ends the whole method through
    ''' Exit Sub, so row order in the tables decides which move wins.
    ''' </summary>
    Private Sub fCombo76(ByVal n As Integer)
        'Combination - Out 
        '                          0z1
        'Black (now white to move)      To Check                  
        '     25 26 8 17                5 2 21 1z      23 2       
        '     20 14 12 9                18z 6z 19z 16  11 15      
        '     22 13z 4 3                24 7z          10        
        '            7       to                        14 1      
        '             1                17             2 9        
        '         5 21                 z3 z11 z13 z0 5 7          
        '   3 z0 z10 18 z13 24 10      z18            85 12 6     
        '   8 15 z6 11 2 19            z20            z21 34     
        '         23z 0                16             13         
        '         4 20                                          
        '                         9 22                           
        Dim i1, i2, i3, j1, j2, j3, j4 As Integer
        ' As with the line above, every name here is Integer under VB.NET rules for a shared As
        ' clause. It, assigned in the table-24 step, is the same variable as it because
        ' identifiers ignore case.
        Dim xi1, xi2, x, b, c, c1, d, e As Integer
        Dim it, i, k, k1, m, m1, k12, k13, k14, k15, k16, k17, k18, k19, t, t1, t2, t3, t4, t5, t6, t7 As Integer
        Dim q, q1, q2, q3, q4, q5, q6 As Integer
        '=========== пробежимся по ходам, приводящим к атаке ==============
        If n = 2 Then
            'сдвоенная атака 
            ' пробежимся по ходам, приводящим к сдвоенной атаке 

            For i = 0 To myGlobalData.vNumPozicIgrok13 - 1
                ' Each table-13 row supplies four candidate values in columns 0, 3, 4 and 5, which
                ' the table-20 scan matches against. Its values in columns 8 and 9 must both get 0
                ' from fAdvantage_loss before that scan runs. With vNumPozicIgrok13 at 0 the loop
                ' body never runs.
                i1 = myGlobalData.vPozicIgrok13(i, 0) 'на максимум
                i2 = myGlobalData.vPozicIgrok13(i, 3)
                i3 = myGlobalData.vPozicIgrok13(i, 4)
                j1 = myGlobalData.vPozicIgrok13(i, 5)
                k12 = myGlobalData.vPozicIgrok13(i, 8)
                ' k16 from column 9 serves only the screen just below. The table-15 step
                ' overwrites it with that table's column 3, and that later value is what the k16
                ' inequality tests compare.
                k16 = myGlobalData.vPozicIgrok13(i, 9)

                'ходы без потери преимуществ
                If f2.fAdvantage_loss(k12) = 0 And f2.fAdvantage_loss(k16) = 0 Then

                    'проверим в вариантах 13
                    For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        ' Scans every table-20 row for one whose first column is any of the four
                        ' table-13 values. The same row can match under several table-13 rows, so
                        ' it may be examined more than once.
                        t = myGlobalData.vPozicIgrok20(k, 0)

                        x = 0

                        ' x starts at 0 and the Select Case raises it to 1 on a hit. Splitting the
                        ' Case lists over three lines acts the same as one list of all four
                        ' values, and duplicate values among them cause no double count.
                        Select Case t
                            Case i1, i2 : x = 1
                            Case i3 : x = 1
                            Case j1 : x = 1
                        End Select

                        If x = 1 Then

                            ' t2, the matched first column, is the value written to vPozicIgrok if
                            ' the whole chain succeeds. t4 from column 1 is screened next. j2 read
                            ' here is replaced from table 15 before any comparison uses it.
                            t2 = myGlobalData.vPozicIgrok20(k, 0)
                            t4 = myGlobalData.vPozicIgrok20(k, 1)
                            t5 = myGlobalData.vPozicIgrok20(k, 3)
                            j2 = myGlobalData.vPozicIgrok20(k, 4)
                            j3 = myGlobalData.vPozicIgrok20(k, 5)

                            ' Only rows whose column-1 value gets 0 from the same screen as k12
                            ' and k16 go on to the partner selection.
                            If f2.fAdvantage_loss(t4) = 0 Then

                                ' The four guarded blocks find which of i1, i2, i3 or j1 the row
                                ' matched and put the other three in xi2, q and q2, in table-13
                                ' order. xi1 stops later blocks once one fires, so if two inputs
                                ' are equal the earliest wins. Example: i1=5, i2=8, i3=12, j1=20
                                ' and a row starting with 12 give xi2=5, q=8, q2=20.
                                xi1 = 0

                                If xi1 = 0 Then
                                    If t = i1 Then
                                        xi2 = i2
                                        q = i3
                                        q2 = j1
                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = i2 Then
                                        xi2 = i1
                                        q = i3
                                        q2 = j1

                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = i3 Then
                                        xi2 = i1
                                        q = i2
                                        q2 = j1

                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = j1 Then
                                        xi2 = i1
                                        q = i2
                                        q2 = i3

                                        xi1 = 1
                                    End If
                                End If


                                ' The row reached here already matched one of the four values, so
                                ' one block above always fires and this test always passes. The
                                ' three leftover values become the keys for table 15.
                                If xi1 = 1 Then
                                    'было 1

                                    'проверим xi2 - i1 34 21 
                                    For m = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' Looks for table-15 rows keyed by any of the three
                                        ' leftover values. Each hit seeds a separate attempt, and
                                        ' this m loop reruns for every qualifying table-20 row.
                                        t = myGlobalData.vPozicIgrok15(m, 0)

                                        x = 0

                                        Select Case t
                                            Case xi2, q : x = 1
                                            Case q2 : x = 1
                                        End Select

                                        If x = 1 Then

                                            ' From the hit row, columns 1 and 2 (k17, k18) are the
                                            ' two keys tried in table 24. Columns 6 and 7 (k19,
                                            ' j2) form a pair matched later against a second
                                            ' table-15 row. Column 3 replaces k16 as the value
                                            ' later rows must differ from. k14 read here is
                                            ' overwritten in the table-24 step before use.
                                            k14 = myGlobalData.vPozicIgrok15(m, 0)
                                            k17 = myGlobalData.vPozicIgrok15(m, 1)
                                            k18 = myGlobalData.vPozicIgrok15(m, 2)
                                            k19 = myGlobalData.vPozicIgrok15(m, 6)
                                            j2 = myGlobalData.vPozicIgrok15(m, 7)
                                            k16 = myGlobalData.vPozicIgrok15(m, 3)

                                            If 1 = 1 Then

                                                'проверим q 

                                                'проверим q - q 3 0 12
                                                '                 xi2  q
                                                b = 0

                                                ' Same pattern as the four-way choice, now over
                                                ' three values: whichever of xi2, q or q2 keyed this
                                                ' row is dropped, and the other two go to c and e in
                                                ' order. Example: xi2=5, q=8, q2=20 and a row
                                                ' starting with 8 give c=5, e=20. These two become
                                                ' the keys for the second table-15 scan.
                                                If b = 0 Then
                                                    If myGlobalData.vPozicIgrok15(m, 0) = xi2 Then
                                                        c = q
                                                        e = q2
                                                        b = 1
                                                    End If
                                                End If

                                                If b = 0 Then
                                                    If myGlobalData.vPozicIgrok15(m, 0) = q Then
                                                        c = xi2
                                                        e = q2

                                                        b = 1
                                                    End If
                                                End If

                                                If b = 0 Then
                                                    If myGlobalData.vPozicIgrok15(m, 0) = q2 Then
                                                        c = xi2
                                                        e = q
                                                        b = 1
                                                    End If
                                                End If

                                                'действительно ли выполнилось проверка + 

                                                If b = 1 Then

                                                    If 1 = 1 Then

                                                        'найти второй атакующий ход xi2 - q42 i1 34

                                                        For k1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                            ' Scans table 24 for rows keyed by k17 or k18. If
                                                            ' both are equal, every row keyed by that value
                                                            ' qualifies once.
                                                            t = myGlobalData.vPozicIgrok24(k1, 0)

                                                            ' x is cleared per row before the key test, so
                                                            ' neither a previous hit nor the column-1 value
                                                            ' stored in x below can carry over to the next row.
                                                            x = 0

                                                            Select Case t
                                                                Case k17, k18 : x = 1
                                                            End Select

                                                            If x = 1 Then

                                                                ' Columns 1, 4 and 5 are each passed together with
                                                                ' column 2 (q6) to the same fNotToLoseAdvantage
                                                                ' check. Column 3 goes to k14 and is compared with
                                                                ' k16.
                                                                t1 = myGlobalData.vPozicIgrok24(k1, 0)
                                                                x = myGlobalData.vPozicIgrok24(k1, 1)
                                                                q4 = myGlobalData.vPozicIgrok24(k1, 4)
                                                                q5 = myGlobalData.vPozicIgrok24(k1, 5)
                                                                q6 = myGlobalData.vPozicIgrok24(k1, 2)
                                                                k14 = myGlobalData.vPozicIgrok24(k1, 3)
                                                                It = myGlobalData.vPozicIgrok24(k1, 0)

                                                                ' The row is accepted only if k16 differs from both
                                                                ' column 2 and column 3 and all three
                                                                ' fNotToLoseAdvantage calls return nonzero. VB's And
                                                                ' evaluates every term, so all three calls run even
                                                                ' when an inequality already fails.
                                                                If k16 <> q6 And k16 <> k14 And f2.fNotToLoseAdvantage(x, q6, -1, 0) <> 0 And f2.fNotToLoseAdvantage(q4, q6, -1, 0) <> 0 And f2.fNotToLoseAdvantage(q5, q6, -1, 0) <> 0 Then
                                                                    'проверка xi1 1
                                                                    b = 0

                                                                    ' k15 takes whichever of k17 and k18 did not key
                                                                    ' this row; for k17=3, k18=9 and a row keyed by 9,
                                                                    ' k15=3. Because the key already matched one of
                                                                    ' them, b is always 1 after these blocks. b is reset
                                                                    ' first because the table-15 step left it at 1.
                                                                    If b = 0 Then
                                                                        If myGlobalData.vPozicIgrok24(k1, 0) = k17 Then
                                                                            k15 = k18
                                                                            b = 1
                                                                        End If
                                                                    End If

                                                                    If b = 0 Then
                                                                        If myGlobalData.vPozicIgrok24(k1, 0) = k18 Then
                                                                            k15 = k17
                                                                            b = 1
                                                                        End If
                                                                    End If

                                                                    ' k15, the key not used in table 24, must itself get
                                                                    ' 0 from fAdvantage_loss before the second table-15
                                                                    ' scan starts.
                                                                    If b = 1 Then

                                                                        'проверим 3  i2 0
                                                                        '  c
                                                                        ' t1

                                                                        If f2.fAdvantage_loss(k15) = 0 Then


                                                                            'проверим 11 31
                                                                            'd

                                                                            For m1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                ' Second full pass over table 15, run once per
                                                                                ' accepted table-24 row and independent of the m
                                                                                ' loop, now looking for rows keyed by c or e.
                                                                                t = myGlobalData.vPozicIgrok15(m1, 0)

                                                                                ' Clearing x per row matters here too, because x
                                                                                ' still holds the table-24 column-1 value from the
                                                                                ' step above.
                                                                                x = 0

                                                                                Select Case t
                                                                                    Case c, e : x = 1
                                                                                End Select

                                                                                If x = 1 Then

                                                                                    ' Columns 1 and 2 (t6, t7) form the pair matched
                                                                                    ' against k19 and j2. Columns 6 and 7 (k13, j4) are
                                                                                    ' screened, and column 3 goes to k14 for the
                                                                                    ' inequality with k16.
                                                                                    q3 = myGlobalData.vPozicIgrok15(m1, 0)
                                                                                    t6 = myGlobalData.vPozicIgrok15(m1, 1)
                                                                                    t7 = myGlobalData.vPozicIgrok15(m1, 2)
                                                                                    k13 = myGlobalData.vPozicIgrok15(m1, 6)
                                                                                    j4 = myGlobalData.vPozicIgrok15(m1, 7)
                                                                                    k14 = myGlobalData.vPozicIgrok15(m1, 3)

                                                                                    ' This row's column 3 must differ from the first
                                                                                    ' table-15 row's column 3, now held in k16. Its
                                                                                    ' column-6 and column-7 values must both get 0 from
                                                                                    ' fAdvantage_loss.
                                                                                    If k16 <> k14 And f2.fAdvantage_loss(k13) = 0 And f2.fAdvantage_loss(j4) = 0 Then
                                                                                        'проверим q 

                                                                                        'проверим q - q 3 0 12
                                                                                        '                xi2  q
                                                                                        b = 0

                                                                                        ' The table-20 row, the first table-15 row and this
                                                                                        ' row each consumed one of the four table-13 values.
                                                                                        ' c1 is the one left over, and it is screened in the
                                                                                        ' final test.
                                                                                        If b = 0 Then
                                                                                            If myGlobalData.vPozicIgrok15(m1, 0) = c Then
                                                                                                c1 = e
                                                                                                b = 1
                                                                                            End If
                                                                                        End If

                                                                                        If b = 0 Then
                                                                                            If myGlobalData.vPozicIgrok15(m1, 0) = e Then
                                                                                                c1 = c
                                                                                                b = 1
                                                                                            End If
                                                                                        End If

                                                                                        'проверим 4 q

                                                                                        'проверим 4 - q 11 75
                                                                                        'd11 00   q

                                                                                        d = 0

                                                                                        ' The four blocks look for a value shared between
                                                                                        ' the first row's pair (k19, j2) and this row's pair
                                                                                        ' (t6, t7), trying k19 before j2 and t6 before t7.
                                                                                        ' t3 gets the other member of the first pair and q1
                                                                                        ' the other member of the second. Example: k19=11,
                                                                                        ' j2=31, t6=31, t7=4 fail the first two tests, then
                                                                                        ' j2=t6 gives t3=11, q1=4.
                                                                                        If d = 0 Then
                                                                                            If k19 = t6 Then
                                                                                                t3 = j2
                                                                                                q1 = t7
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If k19 = t7 Then
                                                                                                t3 = j2
                                                                                                q1 = t6
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If j2 = t6 Then
                                                                                                t3 = k19
                                                                                                q1 = t7
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If j2 = t7 Then
                                                                                                t3 = k19
                                                                                                q1 = t6
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' b is always 1 here because this row's key already
                                                                                        ' matched c or e, so the test passes exactly when a
                                                                                        ' shared pair value was found. Without one, t3 and
                                                                                        ' q1 would still hold values from an earlier row or
                                                                                        ' 0, and this guard keeps them out of the final
                                                                                        ' screen.
                                                                                        If b + d = 2 Then

                                                                                            ' The final screen requires 0 from fAdvantage_loss
                                                                                            ' for both unshared pair values and for the leftover
                                                                                            ' c1. All three calls run whatever the first one
                                                                                            ' returns.
                                                                                            If f2.fAdvantage_loss(t3) = 0 And f2.fAdvantage_loss(q1) = 0 And f2.fAdvantage_loss(c1) = 0 Then
                                                                                                'проверим x - 32

                                                                                                myGlobalData.vPozicIgrok = t2

                                                                                                ' Setting vFlag3 and leaving at once makes the first
                                                                                                ' chain found in loop order the result. Leaving
                                                                                                ' abandons every enclosing loop, so no later
                                                                                                ' table-13, table-20 or table-15 row is examined.
                                                                                                vFlag3 = 1
                                                                                                Exit Sub
                                                                                            End If
                                                                                        End If

                                                                                    End If

                                                                                End If

                                                                            Next m1
                                                                        End If

                                                                    End If

                                                                End If

                                                            End If
                                                        Next k1
                                                    End If

                                                End If


                                            End If

                                        End If

                                    Next m
                                End If
                            End If
                        End If
                    Next k
                End If
            Next i
        End If

        ' Same chain search as the n = 2 branch, column for column, but over the Protivnik tables.
        ' Every zero-result screen uses fAdvantage_prize_4Z, and the table-24 check uses
        ' fAdvantage_prize returning 0 in place of fNotToLoseAdvantage returning nonzero. A
        ' successful chain still writes myGlobalData.vPozicIgrok, so the result lands in the same
        ' field for either n.
        If n = 1 Then
            'сдвоенная атака 
            ' пробежимся по ходам, приводящим к сдвоенной атаке 

            For i = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' Columns 0, 3, 4 and 5 give the four candidate values and columns 8 and 9 the two
                ' screened values, as in the Igrok table 13. k16 is again replaced by table-15
                ' column 3 before its inequality tests.
                i1 = myGlobalData.vPozicProtivnik13(i, 0) 'на максимум
                i2 = myGlobalData.vPozicProtivnik13(i, 3)
                i3 = myGlobalData.vPozicProtivnik13(i, 4)
                j1 = myGlobalData.vPozicProtivnik13(i, 5)
                k12 = myGlobalData.vPozicProtivnik13(i, 8)
                k16 = myGlobalData.vPozicProtivnik13(i, 9)

                'ходы без потери преимуществ
                If f2.fAdvantage_prize_4Z(k12) = 0 And f2.fAdvantage_prize_4Z(k16) = 0 Then

                    'проверим в вариантах 13
                    For k = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        ' An empty count skips this loop or any nested one, and finding nothing
                        ' leaves both result fields untouched.
                        t = myGlobalData.vPozicProtivnik20(k, 0)

                        x = 0

                        Select Case t
                            Case i1, i2 : x = 1
                            Case i3 : x = 1
                            Case j1 : x = 1
                        End Select

                        If x = 1 Then

                            ' t2 holds the matched key that becomes the result. t4 must get 0 from
                            ' fAdvantage_prize_4Z. j2 is overwritten from table 15 before use, as
                            ' in the other branch.
                            t2 = myGlobalData.vPozicProtivnik20(k, 0)
                            t4 = myGlobalData.vPozicProtivnik20(k, 1)
                            t5 = myGlobalData.vPozicProtivnik20(k, 3)
                            j2 = myGlobalData.vPozicProtivnik20(k, 4)
                            j3 = myGlobalData.vPozicProtivnik20(k, 5)

                            If f2.fAdvantage_prize_4Z(t4) = 0 Then

                                xi1 = 0

                                ' The first match among i1, i2, i3 and j1 wins, so duplicate
                                ' inputs resolve to the earliest. The remaining three land in xi2,
                                ' q and q2 in table order, and one block always fires because the
                                ' row already matched.
                                If xi1 = 0 Then
                                    If t = i1 Then
                                        xi2 = i2
                                        q = i3
                                        q2 = j1
                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = i2 Then
                                        xi2 = i1
                                        q = i3
                                        q2 = j1

                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = i3 Then
                                        xi2 = i1
                                        q = i2
                                        q2 = j1

                                        xi1 = 1
                                    End If
                                End If

                                If xi1 = 0 Then
                                    If t = j1 Then
                                        xi2 = i1
                                        q = i2
                                        q2 = i3

                                        xi1 = 1
                                    End If
                                End If


                                If xi1 = 1 Then
                                    'было 1

                                    'проверим xi2 - i1 34 21 
                                    For m = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        ' Keys for Protivnik table 15 are the three leftover
                                        ' values, and x flags a hit for the current row only.
                                        t = myGlobalData.vPozicProtivnik15(m, 0)

                                        x = 0

                                        Select Case t
                                            Case xi2, q : x = 1
                                            Case q2 : x = 1
                                        End Select

                                        If x = 1 Then

                                            ' The column layout mirrors the Igrok table 15: keys
                                            ' for table 24 in columns 1 and 2, the pair for later
                                            ' matching in columns 6 and 7, and the exclusion value
                                            ' in column 3.
                                            k14 = myGlobalData.vPozicProtivnik15(m, 0)
                                            k17 = myGlobalData.vPozicProtivnik15(m, 1)
                                            k18 = myGlobalData.vPozicProtivnik15(m, 2)
                                            k19 = myGlobalData.vPozicProtivnik15(m, 6)
                                            j2 = myGlobalData.vPozicProtivnik15(m, 7)
                                            k16 = myGlobalData.vPozicProtivnik15(m, 3)

                                            If 1 = 1 Then

                                                'проверим q 

                                                'проверим q - q 3 0 12
                                                '                 xi2  q
                                                b = 0

                                                ' Drops the value that keyed this row and keeps the
                                                ' other two as c and e. With xi2=2, q=6, q2=9 and a
                                                ' row keyed by 2, c=6 and e=9.
                                                If b = 0 Then
                                                    If myGlobalData.vPozicProtivnik15(m, 0) = xi2 Then
                                                        c = q
                                                        e = q2
                                                        b = 1
                                                    End If
                                                End If

                                                If b = 0 Then
                                                    If myGlobalData.vPozicProtivnik15(m, 0) = q Then
                                                        c = xi2
                                                        e = q2

                                                        b = 1
                                                    End If
                                                End If

                                                If b = 0 Then
                                                    If myGlobalData.vPozicProtivnik15(m, 0) = q2 Then
                                                        c = xi2
                                                        e = q
                                                        b = 1
                                                    End If
                                                End If

                                                'действительно ли выполнилось проверка + 

                                                If b = 1 Then

                                                    If 1 = 1 Then

                                                        'найти второй атакующий ход xi2 - q42 i1 34

                                                        For k1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                            ' Table-24 rows keyed by k17 or k18 qualify. Each
                                                            ' pairs columns 1, 4 and 5 with column 2 in the
                                                            ' fAdvantage_prize calls.
                                                            t = myGlobalData.vPozicProtivnik24(k1, 0)

                                                            x = 0

                                                            Select Case t
                                                                Case k17, k18 : x = 1
                                                            End Select

                                                            If x = 1 Then

                                                                t1 = myGlobalData.vPozicProtivnik24(k1, 0)
                                                                x = myGlobalData.vPozicProtivnik24(k1, 1)
                                                                q4 = myGlobalData.vPozicProtivnik24(k1, 4)
                                                                q5 = myGlobalData.vPozicProtivnik24(k1, 5)
                                                                q6 = myGlobalData.vPozicProtivnik24(k1, 2)
                                                                k14 = myGlobalData.vPozicProtivnik24(k1, 3)
                                                                It = myGlobalData.vPozicProtivnik24(k1, 0)

                                                                ' All five terms are evaluated. k16 must differ from
                                                                ' columns 2 and 3, and the three fAdvantage_prize
                                                                ' calls must each return 0, the reverse of the
                                                                ' nonzero test in the n = 2 branch.
                                                                If k16 <> q6 And k16 <> k14 And f2.fAdvantage_prize(x, q6, -1, 0) = 0 And f2.fAdvantage_prize(q4, q6, -1, 0) = 0 And f2.fAdvantage_prize(q5, q6, -1, 0) = 0 Then
                                                                    'проверка xi1 1
                                                                    b = 0

                                                                    ' k15 is the table-15 key this row did not use. It
                                                                    ' is screened with fAdvantage_prize_4Z before the
                                                                    ' second table-15 scan.
                                                                    If b = 0 Then
                                                                        If myGlobalData.vPozicProtivnik24(k1, 0) = k17 Then
                                                                            k15 = k18
                                                                            b = 1
                                                                        End If
                                                                    End If

                                                                    If b = 0 Then
                                                                        If myGlobalData.vPozicProtivnik24(k1, 0) = k18 Then
                                                                            k15 = k17
                                                                            b = 1
                                                                        End If
                                                                    End If

                                                                    If b = 1 Then

                                                                        'проверим 3  i2 0
                                                                        '  c
                                                                        ' t1

                                                                        If f2.fAdvantage_prize_4Z(k15) = 0 Then


                                                                            'проверим 11 31
                                                                            'd

                                                                            For m1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                ' Second scan of Protivnik table 15 keyed by c or e,
                                                                                ' run once per accepted table-24 row.
                                                                                t = myGlobalData.vPozicProtivnik15(m1, 0)

                                                                                x = 0

                                                                                Select Case t
                                                                                    Case c, e : x = 1
                                                                                End Select

                                                                                If x = 1 Then

                                                                                    q3 = myGlobalData.vPozicProtivnik15(m1, 0)
                                                                                    t6 = myGlobalData.vPozicProtivnik15(m1, 1)
                                                                                    t7 = myGlobalData.vPozicProtivnik15(m1, 2)
                                                                                    k13 = myGlobalData.vPozicProtivnik15(m1, 6)
                                                                                    j4 = myGlobalData.vPozicProtivnik15(m1, 7)
                                                                                    k14 = myGlobalData.vPozicProtivnik15(m1, 3)

                                                                                    ' This row's column 3 must differ from the first
                                                                                    ' row's column 3 held in k16, and columns 6 and 7
                                                                                    ' must both get 0 from fAdvantage_prize_4Z.
                                                                                    If k16 <> k14 And f2.fAdvantage_prize_4Z(k13) = 0 And f2.fAdvantage_prize_4Z(j4) = 0 Then
                                                                                        'проверим q 

                                                                                        'проверим q - q 3 0 12
                                                                                        '                xi2  q
                                                                                        b = 0

                                                                                        ' c1 ends as the last of the four table-13 values
                                                                                        ' that keyed no row in the chain.
                                                                                        If b = 0 Then
                                                                                            If myGlobalData.vPozicProtivnik15(m1, 0) = c Then
                                                                                                c1 = e
                                                                                                b = 1
                                                                                            End If
                                                                                        End If

                                                                                        If b = 0 Then
                                                                                            If myGlobalData.vPozicProtivnik15(m1, 0) = e Then
                                                                                                c1 = c
                                                                                                b = 1
                                                                                            End If
                                                                                        End If

                                                                                        'проверим 4 q

                                                                                        'проверим 4 - q 11 75
                                                                                        'd11 00   q

                                                                                        d = 0

                                                                                        ' Same shared-value search between (k19, j2) and
                                                                                        ' (t6, t7), in the same order as the n = 2 branch.
                                                                                        ' For k19=7, j2=14, t6=3, t7=7 the second test fires
                                                                                        ' and gives t3=14, q1=3.
                                                                                        If d = 0 Then
                                                                                            If k19 = t6 Then
                                                                                                t3 = j2
                                                                                                q1 = t7
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If k19 = t7 Then
                                                                                                t3 = j2
                                                                                                q1 = t6
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If j2 = t6 Then
                                                                                                t3 = k19
                                                                                                q1 = t7
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        If d = 0 Then
                                                                                            If j2 = t7 Then
                                                                                                t3 = k19
                                                                                                q1 = t6
                                                                                                d = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' Passes only when a shared pair value was found,
                                                                                        ' since b is always 1 after the key match above.
                                                                                        If b + d = 2 Then

                                                                                            ' On success the matched table-20 key t2 is written
                                                                                            ' to vPozicIgrok and the method ends. If no chain
                                                                                            ' matches in any loop, both result fields keep their
                                                                                            ' previous values.
                                                                                            If f2.fAdvantage_prize_4Z(t3) = 0 And f2.fAdvantage_prize_4Z(q1) = 0 And f2.fAdvantage_prize_4Z(c1) = 0 Then
                                                                                                'проверим x - 32

                                                                                                myGlobalData.vPozicIgrok = t2

                                                                                                ' vFlag3 = 1 is the only success signal for either
                                                                                                ' n, set only on these two exit paths.
                                                                                                vFlag3 = 1
                                                                                                Exit Sub
                                                                                            End If
                                                                                        End If

                                                                                    End If

                                                                                End If

                                                                            Next m1
                                                                        End If

                                                                    End If

                                                                End If

                                                            End If
                                                        Next k1
                                                    End If

                                                End If


                                            End If

                                        End If

                                    Next m
                                End If
                            End If
                        End If
                    Next k
                End If
            Next i
        End If

    End Sub

End Class

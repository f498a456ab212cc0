' Three private routines search row tables on myGlobalData for a chain of rows that match on key
' values, and report the first chain found. Each table is read as a 2-D array (a 1-D one for
' vPozicProtivnik35), bounded by its vNumPozic* count, and nested loops join rows by comparing
' column 0 with values taken from earlier rows. Predicates on myGlobalData.f2 and the
' Igrok/Protivnik markers ("0" or "+") filter the candidates. On success a routine writes one
' value to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at once, so loop order decides
' which chain wins. If nothing matches, neither value is written and both keep whatever they held
' before the call.
Partial Public Class myPriv1

#Region "Fl_3Z12-1-32+12-22+1-22-32"
  ''' <summary>
  ''' Runs one of two mirrored searches selected by n: 2 uses the vPozicIgrok* tables,
  ''' fAdvantage_loss and the Igrok marker; 1 uses the vPozicProtivnik* tables, fAdvantage_prize_4Z
  ''' and the Protivnik marker. Any other n does nothing. Both branches write the result to
  ''' vPozicIgrok. A match needs a 27 row, a 12 row and three 15 rows linked by shared values, and
  ''' every candidate value along the way must make the branch's predicate return False.
  ''' </summary>
  Private Sub fF3Z_12_1_32_Plus_12_22_Plus_1_22_32(ByVal n As Integer)
    ' Each flag is reset to 0 before its own pairing search and becomes 1 when one of the branches
    ' in that search matches. The later steps run only when the flag is 1.
    Dim vFlag, vFlag1, vFlag2, vFlag4 As Integer
    Dim v1P2, v1P1, vP1, vP2, v1N As Integer
    ' Values copied from table columns stay in these variables between iterations. Each one is
    ' reassigned before it is read again for the current candidate row, so a stale value from an
    ' earlier row is never compared.
    Dim v2N_1, v2N_2, v3NaPosZZ, v4NaPosZZ, v2PProtProtivnik27, _
    v1N_1, v1N_2, v2N_3, v2N_4, v5PosIgrok15, v2PosIgrok32, v21PosIgrok32, _
    vT1, v1PosIgrok12, v2PosIgrok12, vPosLadya, v1PosIgrok22, v2PosIgrok22, vPosIgrok12, v1NaPosZZ, v1PosIgrok32, _
    vT2, v3N_3, v3N_4, v6PosIgrok15, v3PosIgrok32, v22PosIgrok32, v2NaPosZZ, _
    vZrd, vT3, v4N_3, v4N_4, v7PosIgrok15, v4PosIgrok32, v23PosIgrok32, _
    vNp1, vNp2, vNp1_5, vMass37, vNP35, vNp3, vMass3 As Integer


    ' Branch for n = 2, which searches the vPozicIgrok* tables.
    If n = 2 Then
      ' Outer loop over vPozicIgrok27 rows. Column 0 is the join key, columns 1 and 2 are a pair
      ' of values that a later 15 row must be keyed on, and columns 3 and 4 are values that every
      ' 15 row's column 3 must avoid.
      For v1P2 = 0 To myGlobalData.vNumPozicIgrok27 - 1
        v2N_1 = myGlobalData.vPozicIgrok27(v1P2, 0)
        v2N_2 = myGlobalData.vPozicIgrok27(v1P2, 1)
        v3NaPosZZ = myGlobalData.vPozicIgrok27(v1P2, 2)
        v4NaPosZZ = myGlobalData.vPozicIgrok27(v1P2, 3)
        v2PProtProtivnik27 = myGlobalData.vPozicIgrok27(v1P2, 4)
        ' Looks for vPozicIgrok15 rows keyed on the same value as the 27 row. The single-case
        ' Select Case works as an equality test, so rows with a different key are skipped.
        For v1P1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
          v1N_1 = myGlobalData.vPozicIgrok15(v1P1, 0)
          Select Case v1N_1
            Case v2N_1
              v1N_2 = myGlobalData.vPozicIgrok15(v1P1, 0)
              v2N_3 = myGlobalData.vPozicIgrok15(v1P1, 1)
              v2N_4 = myGlobalData.vPozicIgrok15(v1P1, 2)
              ' In this first 15 row, columns 1 and 2 give the keys of the second 15 row, columns
              ' 6 and 7 are tested with the predicate, and column 3 must differ from columns 3 and
              ' 4 of the 27 row.
              v5PosIgrok15 = myGlobalData.vPozicIgrok15(v1P1, 6)
              v2PosIgrok32 = myGlobalData.vPozicIgrok15(v1P1, 7)
              v21PosIgrok32 = myGlobalData.vPozicIgrok15(v1P1, 3)
              ' VB's And does not short-circuit, so fAdvantage_loss is called for both columns
              ' even when one of the inequalities has already failed.
              If v4NaPosZZ <> v21PosIgrok32 And v2PProtProtivnik27 <> v21PosIgrok32 _
              And Not myGlobalData.f2.fAdvantage_loss(v5PosIgrok15) _
              And Not myGlobalData.f2.fAdvantage_loss(v2PosIgrok32) Then
                ' Joins a vPozicIgrok12 row on the same key. Columns 1, 2 and 3 form a triple that
                ' is matched later against 15-row pairs. Columns 6 and 7 are values that must not
                ' appear in columns 1 to 3 of the later 15 rows. Column 8 is used by the "+"
                ' marker rule.
                For vP1 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                  v1N_1 = myGlobalData.vPozicIgrok12(vP1, 0)
                  Select Case v1N_1
                    Case v2N_1
                      vT1 = myGlobalData.vPozicIgrok12(vP1, 0)
                      v1PosIgrok12 = myGlobalData.vPozicIgrok12(vP1, 1)
                      v2PosIgrok12 = myGlobalData.vPozicIgrok12(vP1, 2)
                      vPosLadya = myGlobalData.vPozicIgrok12(vP1, 3)
                      v1PosIgrok22 = myGlobalData.vPozicIgrok12(vP1, 4)
                      v2PosIgrok22 = myGlobalData.vPozicIgrok12(vP1, 5)
                      vPosIgrok12 = myGlobalData.vPozicIgrok12(vP1, 6)
                      v1NaPosZZ = myGlobalData.vPozicIgrok12(vP1, 7)
                      v1PosIgrok32 = myGlobalData.vPozicIgrok12(vP1, 8)
                      ' Columns 4 and 5 of the 12 row must both make the predicate return False
                      ' before any 15 partner is searched.
                      If Not myGlobalData.f2.fAdvantage_loss(v1PosIgrok22) _
                      And Not myGlobalData.f2.fAdvantage_loss(v2PosIgrok22) Then
                        ' The second 15 row must be keyed on one of the two values held in columns
                        ' 1 and 2 of the first 15 row.
                        For vP2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                          v1N_1 = myGlobalData.vPozicIgrok15(vP2, 0)
                          Select Case v1N_1
                            Case v2N_3, v2N_4
                              vT2 = myGlobalData.vPozicIgrok15(vP2, 0)
                              v3N_3 = myGlobalData.vPozicIgrok15(vP2, 1)
                              v3N_4 = myGlobalData.vPozicIgrok15(vP2, 2)
                              v6PosIgrok15 = myGlobalData.vPozicIgrok15(vP2, 6)
                              v3PosIgrok32 = myGlobalData.vPozicIgrok15(vP2, 7)
                              v22PosIgrok32 = myGlobalData.vPozicIgrok15(vP2, 3)

                              ' Column 8 is read only here. Together with column 8 of the 12 row
                              ' it feeds the "+" marker rule.
                              v2NaPosZZ = myGlobalData.vPozicIgrok15(vP2, 8)

                              ' The second row's columns 1, 2 and 3 must avoid the 12 row's
                              ' columns 6 and 7, and its column 3 must also avoid the 27 row's
                              ' columns 3 and 4. With Igrok "0" the marker test passes. With "+"
                              ' it needs a 1 in column 8 of the 12 row or of this 15 row. Any
                              ' other marker value fails every candidate.
                              If vPosIgrok12 <> v22PosIgrok32 And v1NaPosZZ <> v22PosIgrok32 _
                              And vPosIgrok12 <> v3N_3 _
                              And v1NaPosZZ <> v3N_3 _
                              And vPosIgrok12 <> v3N_4 _
                              And v1NaPosZZ <> v3N_4 _
                              And v4NaPosZZ <> v22PosIgrok32 And v2PProtProtivnik27 <> v22PosIgrok32 _
                              And Not myGlobalData.f2.fAdvantage_loss(v6PosIgrok15) _
                              And Not myGlobalData.f2.fAdvantage_loss(v3PosIgrok32) _
                              And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (v1PosIgrok32 = 1 Or v2NaPosZZ = 1))) Then


                                ' Takes the other half of the first row's pair. Example: columns 1
                                ' and 2 hold 7 and 9 and this row's key is 7, so vNp2 = 9. If both
                                ' columns hold the same value, the first test wins.
                                vFlag = 0
                                If vFlag = 0 Then
                                  If v1N_1 = v2N_3 Then
                                    vNp2 = v2N_4
                                    vFlag = 1
                                  End If
                                End If
                                If vFlag = 0 Then
                                  If v1N_1 = v2N_4 Then
                                    vNp2 = v2N_3
                                    vFlag = 1
                                  End If
                                End If
                                If vFlag = 1 Then
                                  ' The remaining half of the pair must also make the predicate
                                  ' return False before the third 15 row is searched.
                                  If Not myGlobalData.f2.fAdvantage_loss(vNp2) Then
                                    ' The third 15 row must be keyed on column 1 or column 2 of
                                    ' the 27 row. vZrd keeps that key, and it is the value
                                    ' reported on success.
                                    For v1N = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                      v1N_1 = myGlobalData.vPozicIgrok15(v1N, 0)
                                      Select Case v1N_1
                                        Case v2N_2, v3NaPosZZ
                                          vZrd = v1N_1
                                          vT3 = myGlobalData.vPozicIgrok15(v1N, 0)
                                          v4N_3 = myGlobalData.vPozicIgrok15(v1N, 1)
                                          v4N_4 = myGlobalData.vPozicIgrok15(v1N, 2)
                                          v7PosIgrok15 = myGlobalData.vPozicIgrok15(v1N, 6)
                                          v4PosIgrok32 = myGlobalData.vPozicIgrok15(v1N, 7)
                                          v23PosIgrok32 = myGlobalData.vPozicIgrok15(v1N, 3)

                                          ' This applies to the third row the same exclusions that
                                          ' were applied to the second: avoid the 12 row's columns
                                          ' 6 and 7, and the 27 row's columns 3 and 4 for column
                                          ' 3.
                                          If vPosIgrok12 <> v23PosIgrok32 And v1NaPosZZ <> v23PosIgrok32 _
                                          And vPosIgrok12 <> v4N_3 _
                                          And v1NaPosZZ <> v4N_3 _
                                          And vPosIgrok12 <> v4N_4 _
                                          And v1NaPosZZ <> v4N_4 _
                                          And v4NaPosZZ <> v23PosIgrok32 And v2PProtProtivnik27 <> v23PosIgrok32 _
                                          And Not myGlobalData.f2.fAdvantage_loss(v7PosIgrok15) _
                                          And Not myGlobalData.f2.fAdvantage_loss(v4PosIgrok32) Then


                                            ' Takes the other half of the 27 row's pair. Example:
                                            ' columns 1 and 2 hold 4 and 11 and the matched key is
                                            ' 11, so vNp1 = 4. The Select Case admits only these
                                            ' two keys, so one branch here sets vFlag1.
                                            vFlag1 = 0
                                            If vFlag1 = 0 Then
                                              If v1N_1 = v2N_2 Then
                                                vNp1 = v3NaPosZZ
                                                vFlag1 = 1
                                              End If
                                            End If
                                            If vFlag1 = 0 Then
                                              If v1N_1 = v3NaPosZZ Then
                                                vNp1 = v2N_2
                                                vFlag1 = 1
                                              End If
                                            End If

                                            ' Checks the 12 row's triple (columns 1, 2, 3) against
                                            ' the third 15 row's pair (v4N_3, v4N_4) in a fixed
                                            ' order. On the first hit, vNP35 gets the unmatched
                                            ' pair member, and vNp1_5 and vMass37 get the two
                                            ' unmatched triple members. Example: triple 5, 6, 8
                                            ' and pair 6, 14. Column 1 (5) misses both pair
                                            ' values, then column 2 (6) equals v4N_3, so vNp1_5 =
                                            ' 5, vMass37 = 8 and vNP35 = 14.
                                            vFlag2 = 0
                                            If vFlag2 = 0 Then
                                              If v1PosIgrok12 = v4N_3 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v1PosIgrok12 = v4N_4 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v2PosIgrok12 = v4N_3 Then
                                                vNp1_5 = v1PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v2PosIgrok12 = v4N_4 Then
                                                vNp1_5 = v1PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If vPosLadya = v4N_3 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = v1PosIgrok12
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If vPosLadya = v4N_4 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = v1PosIgrok12
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            ' Both pairings must succeed. The two leftover values,
                                            ' vNp1 from the 27 pair and vNP35 from the third row's
                                            ' pair, must make the predicate return False.
                                            If vFlag1 = 1 And vFlag2 = 1 Then
                                              If Not myGlobalData.f2.fAdvantage_loss(vNp1) _
                                              And Not myGlobalData.f2.fAdvantage_loss(vNP35) Then

                                                ' Matches one of the two remaining triple values
                                                ' against the second 15 row's pair. vNp3 gets that
                                                ' pair's other member and vMass3 gets the triple
                                                ' value not used. Continuing the example with a
                                                ' second-row pair of 5 and 20: vNp1_5 (5) equals
                                                ' v3N_3, so vNp3 = 20 and vMass3 = 8.
                                                vFlag4 = 0
                                                If vFlag4 = 0 Then
                                                  If vNp1_5 = v3N_3 Then
                                                    vNp3 = v3N_4
                                                    vMass3 = vMass37
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vNp1_5 = v3N_4 Then
                                                    vNp3 = v3N_3
                                                    vMass3 = vMass37
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vMass37 = v3N_3 Then
                                                    vNp3 = v3N_4
                                                    vMass3 = vNp1_5
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vMass37 = v3N_4 Then
                                                    vNp3 = v3N_3
                                                    vMass3 = vNp1_5
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                ' If neither remaining triple value is in the second
                                                ' row's pair, vFlag4 stays 0 and the search moves on
                                                ' to the next third-row candidate.
                                                If vFlag4 = 1 Then
                                                  If Not myGlobalData.f2.fAdvantage_loss(vNp3) _
                                                  And Not myGlobalData.f2.fAdvantage_loss(vMass3) Then

                                                    ' Reports the third row's key (one of the 27 row's
                                                    ' columns 1 or 2). Exit Sub ends every loop, so
                                                    ' later rows are never checked.
                                                    myGlobalData.vPozicIgrok = vZrd : vFlag3 = 1
                                                    Exit Sub
                                                  End If
                                                End If
                                              End If
                                            End If
                                          End If
                                      End Select
                                    Next v1N
                                  End If
                                End If
                              End If
                          End Select
                        Next vP2
                      End If
                  End Select
                Next vP1
              End If
          End Select
        Next v1P1
      Next v1P2
    End If

    '******************************************************
    If n = 1 Then
      ' Branch for n = 1. It mirrors the n = 2 search step by step, but uses the vPozicProtivnik*
      ' tables and fAdvantage_prize_4Z.
      For v1P2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
        v2N_1 = myGlobalData.vPozicProtivnik27(v1P2, 0)
        v2N_2 = myGlobalData.vPozicProtivnik27(v1P2, 1)
        v3NaPosZZ = myGlobalData.vPozicProtivnik27(v1P2, 2)
        v4NaPosZZ = myGlobalData.vPozicProtivnik27(v1P2, 3)
        v2PProtProtivnik27 = myGlobalData.vPozicProtivnik27(v1P2, 4)
        For v1P1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
          v1N_1 = myGlobalData.vPozicProtivnik15(v1P1, 0)
          Select Case v1N_1
            Case v2N_1
              v1N_2 = myGlobalData.vPozicProtivnik15(v1P1, 0)
              v2N_3 = myGlobalData.vPozicProtivnik15(v1P1, 1)
              v2N_4 = myGlobalData.vPozicProtivnik15(v1P1, 2)
              v5PosIgrok15 = myGlobalData.vPozicProtivnik15(v1P1, 6)
              v2PosIgrok32 = myGlobalData.vPozicProtivnik15(v1P1, 7)
              v21PosIgrok32 = myGlobalData.vPozicProtivnik15(v1P1, 3)
              ' As in the other branch, column 3 of the first 15 row must avoid the 27 row's
              ' columns 3 and 4, and columns 6 and 7 are tested with fAdvantage_prize_4Z.
              If v4NaPosZZ <> v21PosIgrok32 And v2PProtProtivnik27 <> v21PosIgrok32 _
              And Not myGlobalData.f2.fAdvantage_prize_4Z(v5PosIgrok15) _
              And Not myGlobalData.f2.fAdvantage_prize_4Z(v2PosIgrok32) Then
                For vP1 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                  v1N_1 = myGlobalData.vPozicProtivnik12(vP1, 0)
                  Select Case v1N_1
                    Case v2N_1
                      vT1 = myGlobalData.vPozicProtivnik12(vP1, 0)
                      v1PosIgrok12 = myGlobalData.vPozicProtivnik12(vP1, 1)
                      v2PosIgrok12 = myGlobalData.vPozicProtivnik12(vP1, 2)
                      vPosLadya = myGlobalData.vPozicProtivnik12(vP1, 3)
                      v1PosIgrok22 = myGlobalData.vPozicProtivnik12(vP1, 4)
                      v2PosIgrok22 = myGlobalData.vPozicProtivnik12(vP1, 5)
                      vPosIgrok12 = myGlobalData.vPozicProtivnik12(vP1, 6)
                      v1NaPosZZ = myGlobalData.vPozicProtivnik12(vP1, 7)
                      v1PosIgrok32 = myGlobalData.vPozicProtivnik12(vP1, 8)
                      ' Columns 4 and 5 of the 12 row must make fAdvantage_prize_4Z return False.
                      If Not myGlobalData.f2.fAdvantage_prize_4Z(v1PosIgrok22) _
                      And Not myGlobalData.f2.fAdvantage_prize_4Z(v2PosIgrok22) Then
                        For vP2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                          v1N_1 = myGlobalData.vPozicProtivnik15(vP2, 0)
                          Select Case v1N_1
                            Case v2N_3, v2N_4
                              vT2 = myGlobalData.vPozicProtivnik15(vP2, 0)
                              v3N_3 = myGlobalData.vPozicProtivnik15(vP2, 1)
                              v3N_4 = myGlobalData.vPozicProtivnik15(vP2, 2)
                              v6PosIgrok15 = myGlobalData.vPozicProtivnik15(vP2, 6)
                              v3PosIgrok32 = myGlobalData.vPozicProtivnik15(vP2, 7)
                              v22PosIgrok32 = myGlobalData.vPozicProtivnik15(vP2, 3)

                              v2NaPosZZ = myGlobalData.vPozicProtivnik15(vP2, 8)

                              ' The marker rule here reads myGlobalData.Protivnik: "0" passes, and
                              ' "+" needs a 1 in column 8 of the 12 row or of this 15 row.
                              If vPosIgrok12 <> v22PosIgrok32 And v1NaPosZZ <> v22PosIgrok32 _
                              And vPosIgrok12 <> v3N_3 _
                              And v1NaPosZZ <> v3N_3 _
                              And vPosIgrok12 <> v3N_4 _
                              And v1NaPosZZ <> v3N_4 _
                              And v4NaPosZZ <> v22PosIgrok32 And v2PProtProtivnik27 <> v22PosIgrok32 _
                              And Not myGlobalData.f2.fAdvantage_prize_4Z(v6PosIgrok15) _
                              And Not myGlobalData.f2.fAdvantage_prize_4Z(v3PosIgrok32) _
                              And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (v1PosIgrok32 = 1 Or v2NaPosZZ = 1))) Then


                                ' Takes the other half of the first 15 row's pair, as in the n = 2
                                ' branch.
                                vFlag = 0
                                If vFlag = 0 Then
                                  If v1N_1 = v2N_3 Then
                                    vNp2 = v2N_4
                                    vFlag = 1
                                  End If
                                End If
                                If vFlag = 0 Then
                                  If v1N_1 = v2N_4 Then
                                    vNp2 = v2N_3
                                    vFlag = 1
                                  End If
                                End If
                                If vFlag = 1 Then
                                  If Not myGlobalData.f2.fAdvantage_prize_4Z(vNp2) Then
                                    ' The third 15 row must be keyed on column 1 or 2 of the 27
                                    ' row, and vZrd keeps the key that matched.
                                    For v1N = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                      v1N_1 = myGlobalData.vPozicProtivnik15(v1N, 0)
                                      Select Case v1N_1
                                        Case v2N_2, v3NaPosZZ
                                          vZrd = v1N_1
                                          vT3 = myGlobalData.vPozicProtivnik15(v1N, 0)
                                          v4N_3 = myGlobalData.vPozicProtivnik15(v1N, 1)
                                          v4N_4 = myGlobalData.vPozicProtivnik15(v1N, 2)
                                          v7PosIgrok15 = myGlobalData.vPozicProtivnik15(v1N, 6)
                                          v4PosIgrok32 = myGlobalData.vPozicProtivnik15(v1N, 7)
                                          v23PosIgrok32 = myGlobalData.vPozicProtivnik15(v1N, 3)

                                          If vPosIgrok12 <> v23PosIgrok32 And v1NaPosZZ <> v23PosIgrok32 _
                                          And vPosIgrok12 <> v4N_3 _
                                          And v1NaPosZZ <> v4N_3 _
                                          And vPosIgrok12 <> v4N_4 _
                                          And v1NaPosZZ <> v4N_4 _
                                          And v4NaPosZZ <> v23PosIgrok32 And v2PProtProtivnik27 <> v23PosIgrok32 _
                                          And Not myGlobalData.f2.fAdvantage_prize_4Z(v7PosIgrok15) _
                                          And Not myGlobalData.f2.fAdvantage_prize_4Z(v4PosIgrok32) Then


                                            vFlag1 = 0
                                            If vFlag1 = 0 Then
                                              If v1N_1 = v2N_2 Then
                                                vNp1 = v3NaPosZZ
                                                vFlag1 = 1
                                              End If
                                            End If
                                            If vFlag1 = 0 Then
                                              If v1N_1 = v3NaPosZZ Then
                                                vNp1 = v2N_2
                                                vFlag1 = 1
                                              End If
                                            End If

                                            ' The same ordered six-way match of the 12 row's
                                            ' triple against the third row's pair. The first hit
                                            ' fixes vNp1_5, vMass37 and vNP35.
                                            vFlag2 = 0
                                            If vFlag2 = 0 Then
                                              If v1PosIgrok12 = v4N_3 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v1PosIgrok12 = v4N_4 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v2PosIgrok12 = v4N_3 Then
                                                vNp1_5 = v1PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If v2PosIgrok12 = v4N_4 Then
                                                vNp1_5 = v1PosIgrok12
                                                vMass37 = vPosLadya
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If vPosLadya = v4N_3 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = v1PosIgrok12
                                                vNP35 = v4N_4
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag2 = 0 Then
                                              If vPosLadya = v4N_4 Then
                                                vNp1_5 = v2PosIgrok12
                                                vMass37 = v1PosIgrok12
                                                vNP35 = v4N_3
                                                vFlag2 = 1
                                              End If
                                            End If
                                            If vFlag1 = 1 And vFlag2 = 1 Then
                                              If Not myGlobalData.f2.fAdvantage_prize_4Z(vNp1) _
                                              And Not myGlobalData.f2.fAdvantage_prize_4Z(vNP35) Then

                                                ' The same four-way match of the leftover triple
                                                ' values against the second row's pair.
                                                vFlag4 = 0
                                                If vFlag4 = 0 Then
                                                  If vNp1_5 = v3N_3 Then
                                                    vNp3 = v3N_4
                                                    vMass3 = vMass37
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vNp1_5 = v3N_4 Then
                                                    vNp3 = v3N_3
                                                    vMass3 = vMass37
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vMass37 = v3N_3 Then
                                                    vNp3 = v3N_4
                                                    vMass3 = vNp1_5
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 0 Then
                                                  If vMass37 = v3N_4 Then
                                                    vNp3 = v3N_3
                                                    vMass3 = vNp1_5
                                                    vFlag4 = 1
                                                  End If
                                                End If
                                                If vFlag4 = 1 Then
                                                  If Not myGlobalData.f2.fAdvantage_prize_4Z(vNp3) _
                                                  And Not myGlobalData.f2.fAdvantage_prize_4Z(vMass3) Then

                                                    ' This branch also writes vPozicIgrok rather than a
                                                    ' Protivnik field, then stops all loops.
                                                    myGlobalData.vPozicIgrok = vZrd : vFlag3 = 1
                                                    Exit Sub
                                                  End If
                                                End If
                                              End If
                                            End If
                                          End If
                                      End Select
                                    Next v1N
                                  End If
                                End If
                              End If
                          End Select
                        Next vP2
                      End If
                  End Select
                Next vP1
              End If
          End Select
        Next v1P1
      Next v1P2
    End If
  End Sub
#End Region

#Region "Protection 37.Type 1.Mass35=3+3.2+2.F2"
  ''' <summary>
  ''' Looks for a vPozicProtivnik37 row flagged 1 in column 1 whose column-0 value meets all of
  ''' these: it is linked through fPosRoundPos to a vPozicProtivnik35 entry, it appears in column 4
  ''' or 5 of a vPozicProtivnik24 row, and that 24 row's column-0 key leads to a 15 row whose pair
  ''' keys a vPozicProtivnik47 row. The first such value is written to vPozicIgrok.
  ''' </summary>
  Private Sub fProtection_Mass37_Type1_Mass35_3_Plus_3_2_Plus_2_F2()
    Dim vXa, vXa1, vXa5, vXa51, vXa2, vXa52, vXa3, vXa4, _
    v451PX, v4s51PX, v2PosXa3, v1PosXa3, vMass24, v4s52PX, v52PX, vMassProtivnik4, v51PX, _
    vPox, vPox1, vFlag, vFlag2, vMassProtivnik47, _
    vp1, vp2, vMassProtProtivnik15 As Integer

    ' Skips the whole search once the 35 list holds 9 or more entries. Below that count, the loop
    ' over it runs as written.
    If myGlobalData.vNumPozicProtivnik35 >= 9 Then Exit Sub
    For vXa = 0 To myGlobalData.vNumPozicProtivnik37 - 1
      vp1 = myGlobalData.vPozicProtivnik37(vXa, 0)
      vp2 = myGlobalData.vPozicProtivnik37(vXa, 1)
      ' Only 37 rows whose column 1 equals 1 are considered.
      Select Case vp2
        Case 1

          For vXa1 = 0 To myGlobalData.vNumPozicProtivnik35 - 1
            vXa52 = myGlobalData.vPozicProtivnik35(vXa1)
            ' The 35 entry must make fPosRoundPos return True together with this 37 value. The
            ' same entry is later required to make fPosRoundPos return False with the 15 row's
            ' key.
            If myGlobalData.f2.fPosRoundPos(vp1, vXa52) Then
              ' With Igrok "+", fCheck_DangerousCagesAtDagger must be False for vp1. With "0" the
              ' candidate passes. And and Or do not short-circuit, so the check is called whatever
              ' the marker is.
              If (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vp1)) Or myGlobalData.Igrok = "0" Then
                ' The 24 rows considered are those with vp1 in column 4 or column 5. Column 0 keys
                ' the 15 row, column 1 must differ from the 35 entry, and columns 2 and 3 must
                ' differ from the 15 row's column 3.
                For vXa2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                  vXa3 = myGlobalData.vPozicProtivnik24(vXa2, 4)
                  vMass24 = myGlobalData.vPozicProtivnik24(vXa2, 5)
                  Select Case vp1
                    Case vXa3, vMass24
                      vXa51 = myGlobalData.vPozicProtivnik24(vXa2, 1)
                      v451PX = myGlobalData.vPozicProtivnik24(vXa2, 4)
                      v4s51PX = myGlobalData.vPozicProtivnik24(vXa2, 5)
                      v2PosXa3 = myGlobalData.vPozicProtivnik24(vXa2, 2)
                      v1PosXa3 = myGlobalData.vPozicProtivnik24(vXa2, 3)
                      vMassProtProtivnik15 = myGlobalData.vPozicProtivnik24(vXa2, 0)
                      If v451PX = vp1 Or v4s51PX = vp1 Then
                        ' Finds the 15 row keyed on the 24 row's column 0. Its columns 1 and 2 are
                        ' the keys searched for in the 47 table.
                        For vXa4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                          v4s52PX = myGlobalData.vPozicProtivnik15(vXa4, 0)
                          Select Case v4s52PX
                            Case vMassProtProtivnik15
                              v52PX = myGlobalData.vPozicProtivnik15(vXa4, 0)
                              v51PX = myGlobalData.vPozicProtivnik15(vXa4, 1)
                              vMassProtivnik4 = myGlobalData.vPozicProtivnik15(vXa4, 2)
                              vPox = myGlobalData.vPozicProtivnik15(vXa4, 6)
                              vPox1 = myGlobalData.vPozicProtivnik15(vXa4, 7)
                              vFlag = myGlobalData.vPozicProtivnik15(vXa4, 3)
                              If Not myGlobalData.f2.fPosRoundPos(vXa52, v52PX) Then
                                ' The 35 entry must differ from the 24 row's columns 0 and 1. The
                                ' 15 row's column 3 must differ from the 24 row's columns 2 and 3.
                                If vXa52 <> vXa51 And vXa52 <> vMassProtProtivnik15 _
                                And v2PosXa3 <> vFlag And v1PosXa3 <> vFlag Then

                                  ' The first 47 row keyed on either column 1 or column 2 of the
                                  ' 15 row completes the chain. No further test is applied to that
                                  ' row.
                                  For vXa5 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                                    vMassProtivnik47 = myGlobalData.vPozicProtivnik47(vXa5, 0)
                                    Select Case vMassProtivnik47
                                      Case v51PX, vMassProtivnik4
                                        If True Then
                                          vFlag2 = myGlobalData.vPozicProtivnik47(vXa5, 3)
                                          If True Then
                                            ' Reports the 37 row's column-0 value and exits, so
                                            ' earlier rows in every loop take priority.
                                            myGlobalData.vPozicIgrok = vp1 : vFlag3 = 1
                                            Exit Sub
                                          End If
                                        End If
                                    End Select
                                  Next vXa5

                                End If
                              End If
                          End Select
                        Next vXa4
                      End If
                  End Select
                Next vXa2
              End If
            End If
          Next vXa1
      End Select
    Next vXa
  End Sub
#End Region

#Region "Protection 4.12+12.3Z-22"
  ''' <summary>
  ''' For each vPozicProtivnik30 key, this finds the 15 row with that key, then 27 rows keyed on
  ''' either value of that row's pair (columns 1 and 2), then the 15 row keyed on each such 27 key.
  ''' The search ends at the first partner 15 row whose column 3 differs from column 3 of the
  ''' starting 15 row, and it writes the 30 key to vPozicIgrok.
  ''' </summary>
  Private Sub fProtection_4_12_Plus_12_3Z_22()
    Dim vXa, vXa3, vXa21, vMass4, vXa51, vPos21, _
    vXa511, vPos3Z, vPox3, vPos222, vMassNalich, _
    vT21, vPosProt222, vP31, vXa27, vP27_1, vP27_2, vP27_3, vP27_4, _
    vPos22, vP15_1, vP15_2, vP15_6, vP15_7 As Integer

    ' Outer loop over vPozicProtivnik30 rows. Only column 0 is read, and it is the candidate value
    ' to report.
    For vXa = 0 To myGlobalData.vNumPozicProtivnik30 - 1
      vXa21 = myGlobalData.vPozicProtivnik30(vXa, 0)
      ' vMass4 is reused as the current key in each loop below. It is always reloaded from column
      ' 0 before it is compared.
      For vXa3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
        vMass4 = myGlobalData.vPozicProtivnik15(vXa3, 0)
        Select Case vMass4
          Case vXa21
            vXa51 = myGlobalData.vPozicProtivnik15(vXa3, 0)
            vPos21 = myGlobalData.vPozicProtivnik15(vXa3, 1)
            vXa511 = myGlobalData.vPozicProtivnik15(vXa3, 2)
            vPos3Z = myGlobalData.vPozicProtivnik15(vXa3, 6)
            vPox3 = myGlobalData.vPozicProtivnik15(vXa3, 7)
            ' Column 3 of the starting row is the value that the partner row's column 3 must
            ' differ from.
            vPos222 = myGlobalData.vPozicProtivnik15(vXa3, 3)
            Select Case vXa21
              Case vXa21
          ' With Igrok "+", fCheck_DangerousCagesAtDagger must be False for the candidate. "0"
          ' passes, and any other marker value blocks the candidate.
          If (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vXa21)) Or myGlobalData.Igrok = "0" Then
              ' A 27 row qualifies when its key equals either value of the starting row's pair.
              ' vMassNalich keeps that key so the partner 15 row can be found.
              For vXa27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                vMass4 = myGlobalData.vPozicProtivnik27(vXa27, 0)
                Select Case vMass4
                  Case vPos21, vXa511
                    vMassNalich = vMass4
                    vPosProt222 = myGlobalData.vPozicProtivnik27(vXa27, 0)
                    vP27_1 = myGlobalData.vPozicProtivnik27(vXa27, 1)
                    vP27_2 = myGlobalData.vPozicProtivnik27(vXa27, 2)
                    vP27_3 = myGlobalData.vPozicProtivnik27(vXa27, 3)
                    vP27_4 = myGlobalData.vPozicProtivnik27(vXa27, 4)
                    Select Case vXa21
                      Case vXa21, vXa51
                        ' Looks up the 15 row keyed on the matched 27 key, which is the partner of
                        ' the starting row.
                        For vP31 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                          vMass4 = myGlobalData.vPozicProtivnik15(vP31, 0)
                          Select Case vMass4
                            Case vMassNalich
                              vPos22 = myGlobalData.vPozicProtivnik15(vP31, 0)
                              vP15_1 = myGlobalData.vPozicProtivnik15(vP31, 1)
                              vP15_2 = myGlobalData.vPozicProtivnik15(vP31, 2)
                              vP15_6 = myGlobalData.vPozicProtivnik15(vP31, 6)
                              vP15_7 = myGlobalData.vPozicProtivnik15(vP31, 7)
                              vT21 = myGlobalData.vPozicProtivnik15(vP31, 3)
                              ' The empty Case means equal column-3 values are skipped, so the
                              ' search keeps going. Example: the starting row has column 3 = 12. A
                              ' partner with 12 is passed over, while a partner with 13 is
                              ' reported.
                              Select Case vPos222
                                Case vT21
                                Case Else
                                  ' Records the 30 key and sets vFlag3, and Exit Sub stops every
                                  ' loop.
                                  myGlobalData.vPozicIgrok = vXa21
                                  vFlag3 = 1
                                  Exit Sub
                              End Select
                          End Select
                        Next vP31
                    End Select
                End Select
              Next vXa27
          End If
            End Select
        End Select
      Next vXa3
    Next vXa
  End Sub
#End Region

End Class

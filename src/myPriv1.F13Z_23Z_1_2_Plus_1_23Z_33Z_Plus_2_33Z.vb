' Scans row tables held in myGlobalData (vPozic…12, 15, 20 and 27 with their vNum… counts) for
' chains of rows whose values link up, and for each chain whose linked values pass the f2 tests it
' calls fMass3_Mass26 with fixed codes. Each routine runs the same search twice. The first run
' uses the Igrok tables, filters with f2.fAdvantage_loss and passes 2 as the fourth argument. The
' second run uses the Protivnik tables, filters with f2.fAdvantage_prize_4Z and passes 1. The
' tables and counts must be filled before these routines run, since they are only read here.
' Nothing removes duplicates, so a chain that can be reached in several ways produces several
' identical calls.
Partial Public Class myPriv1

#Region "Private Sub fF13Z_23Z_1_2_Plus_1_23Z_33Z_Plus_2_33Z()"
 ''' <summary>
 ''' Builds a five-level join: an outer table 27 row, every table 27 row with the same key, a table
 ''' 12 row keyed by one of the outer row's two values, a table 27 row keyed by one of that row's
 ''' three values, and a table 15 row keyed by one of that row's two values. fMass3_Mass26 is called
 ''' for A, the outer row's key, only when every level's f2 checks return False and the values close
 ''' the loop traced below, once per matching chain.
 ''' </summary>
 Private Sub fF13Z_23Z_1_2_Plus_1_23Z_33Z_Plus_2_33Z()
   Dim A As Integer
   Dim B As Integer
   Dim C As Integer
   Dim D As Integer
   Dim E As Integer
   Dim F As Integer
   Dim H As Integer
   Dim I As Integer
   Dim J As Integer
   Dim K As Integer
   Dim L As Integer
   Dim M As Integer
   Dim N As Integer
   Dim O As Integer
   Dim P As Integer
   Dim Q As Integer
   Dim A_3 As Integer
   Dim A_4 As Integer
   Dim B_3 As Integer
   Dim B_4 As Integer
   Dim D_3 As Integer
   Dim D_4 As Integer
   Dim D_5 As Integer
   Dim L_3 As Integer
   Dim L_4 As Integer
   Dim O_3 As Integer
   Dim O_6 As Integer
   Dim O_7 As Integer
   Dim jAdvantage_13 As Integer
   Dim jAdvantage_23 As Integer
   Dim jAdvantage_33 As Integer
   Dim jAdvantage_1 As Integer
   Dim jAdvantage_2 As Integer
   Dim Frend1 As Integer
   Dim Frend2 As Integer
   Dim Frend3 As Integer
   Dim Frend4 As Integer
   Dim Frend5 As Integer
   Dim Frend6 As Integer
   Dim Frend7 As Integer
   Dim k1 As Integer
   Dim k2 As Integer
   Dim k3 As Integer
   Dim k4 As Integer
   Dim k5 As Integer

   '------------------------------------------
   For k1 = 0 To myGlobalData.vNumPozicIgrok27 - 1
     A = myGlobalData.vPozicIgrok27(k1, 0)
     E = myGlobalData.vPozicIgrok27(k1, 1)
     I = myGlobalData.vPozicIgrok27(k1, 2)
     A_3 = myGlobalData.vPozicIgrok27(k1, 3)
     A_4 = myGlobalData.vPozicIgrok27(k1, 4)
     If True Then
       For k2 = 0 To myGlobalData.vNumPozicIgrok27 - 1
         C = myGlobalData.vPozicIgrok27(k2, 0)
         ' C is the scratch key for every nested loop. Select Case evaluates it once on entry, so
         ' deeper loops overwriting C do not change the branch already running, and each loop
         ' reloads C before its own test.
         Select Case C
           Case A
             B = myGlobalData.vPozicIgrok27(k2, 0)
             F = myGlobalData.vPozicIgrok27(k2, 1)
             J = myGlobalData.vPozicIgrok27(k2, 2)
             B_3 = myGlobalData.vPozicIgrok27(k2, 3)
             B_4 = myGlobalData.vPozicIgrok27(k2, 4)
             If True Then
               If True Then
                 ' Table 12 rows keyed by E or I. Columns 1 to 3 (H, K, D_3) key the next table 27
                 ' search, and columns 4 and 5 must both fail fAdvantage_loss.
                 For k3 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                   C = myGlobalData.vPozicIgrok12(k3, 0)
                   Select Case C
                     Case E, I
                       D = myGlobalData.vPozicIgrok12(k3, 0)
                       H = myGlobalData.vPozicIgrok12(k3, 1)
                       K = myGlobalData.vPozicIgrok12(k3, 2)
                       D_3 = myGlobalData.vPozicIgrok12(k3, 3)
                       D_4 = myGlobalData.vPozicIgrok12(k3, 4)
                       D_5 = myGlobalData.vPozicIgrok12(k3, 5)
                       ' VB And does not short-circuit, so both fAdvantage_loss calls are made
                       ' even when the first returns True.
                       If myGlobalData.f2.fAdvantage_loss(D_4) = False And myGlobalData.f2.fAdvantage_loss(D_5) = False Then

                         jAdvantage_13 = 0
                         If jAdvantage_13 = 0 Then
                           If C = E Then
                             Frend1 = I
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 0 Then
                           If C = I Then
                             Frend1 = E
                             jAdvantage_13 = 1
                           End If
                         End If

                         ' Everything below runs once per matched table 12 row, so the same outer
                         ' key A can be reached through both E and I.
                         If jAdvantage_13 = 1 Then '-------A22222222222222222222222222222222222222222222222

                           ' The other of E/I must also fail fAdvantage_loss before the search
                           ' goes deeper.
                           If myGlobalData.f2.fAdvantage_loss(Frend1) = False Then

                             ' Second table 27 lookup, for rows keyed by any of H, K or D_3. Their
                             ' columns 1 and 2 (M and N) become the keys for the table 15 search.
                             For k4 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                               C = myGlobalData.vPozicIgrok27(k4, 0)
                               Select Case C
                                 Case H, K, D_3
                                   L = myGlobalData.vPozicIgrok27(k4, 0)
                                   M = myGlobalData.vPozicIgrok27(k4, 1)
                                   N = myGlobalData.vPozicIgrok27(k4, 2)
                                   L_3 = myGlobalData.vPozicIgrok27(k4, 3)
                                   L_4 = myGlobalData.vPozicIgrok27(k4, 4)
                                   If True Then

                                     ' Frend2 and Frend3 are the two of H, K and D_3 other than
                                     ' the matched key, tested in the order H, K, D_3 so equal
                                     ' values resolve to the first match. Example: H=5, K=8,
                                     ' D_3=11 and C=8 give Frend2=5 and Frend3=11.
                                     jAdvantage_23 = 0
                                     If jAdvantage_23 = 0 Then
                                       If C = H Then
                                         Frend2 = K
                                         Frend3 = D_3
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 0 Then
                                       If C = K Then
                                         Frend2 = H
                                         Frend3 = D_3
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 0 Then
                                       If C = D_3 Then
                                         Frend2 = H
                                         Frend3 = K
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 1 Then
                                       ' One of Frend2/Frend3 must equal F or J from the k2 row.
                                       ' Frend4 becomes the other of F/J, and Frend5 the one of
                                       ' Frend2/Frend3 that did not match. Continuing the example
                                       ' with F=11 and J=3: Frend2=5 matches neither, but
                                       ' Frend3=11 equals F, so Frend4=3 and Frend5=5. If no test
                                       ' hits, the flag stays 0 and this k4 row is skipped.
                                       jAdvantage_33 = 0
                                       If jAdvantage_33 = 0 Then
                                         If Frend2 = F Then
                                           Frend4 = J
                                           Frend5 = Frend3
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend2 = J Then
                                           Frend4 = F
                                           Frend5 = Frend3
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend3 = F Then
                                           Frend4 = J
                                           Frend5 = Frend2
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend3 = J Then
                                           Frend4 = F
                                           Frend5 = Frend2
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 1 Then
                                         ' Both leftover values must fail fAdvantage_loss before
                                         ' any table 15 row is searched.
                                         If myGlobalData.f2.fAdvantage_loss(Frend4) = False And myGlobalData.f2.fAdvantage_loss(Frend5) = False Then
                                           ' Table 15 rows keyed by M or N. Columns 1 and 2 are P
                                           ' and Q, and columns 6 and 7 must both fail
                                           ' fAdvantage_loss.
                                           For k5 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                             C = myGlobalData.vPozicIgrok15(k5, 0)
                                             Select Case C
                                               Case M, N
                                                 O = myGlobalData.vPozicIgrok15(k5, 0)
                                                 P = myGlobalData.vPozicIgrok15(k5, 1)
                                                 Q = myGlobalData.vPozicIgrok15(k5, 2)
                                                 O_6 = myGlobalData.vPozicIgrok15(k5, 6)
                                                 O_7 = myGlobalData.vPozicIgrok15(k5, 7)
                                                 O_3 = myGlobalData.vPozicIgrok15(k5, 3)
                                                 If myGlobalData.f2.fAdvantage_loss(O_6) = False And myGlobalData.f2.fAdvantage_loss(O_7) = False Then
                                                   ' Frend6 is the other of M/N. Because the case
                                                   ' branch already required C to be M or N, this flag
                                                   ' is always set here.
                                                   jAdvantage_1 = 0
                                                   If jAdvantage_1 = 0 Then
                                                     If C = M Then
                                                       Frend6 = N
                                                       jAdvantage_1 = 1
                                                     End If
                                                   End If

                                                   If jAdvantage_1 = 0 Then
                                                     If C = N Then
                                                       Frend6 = M
                                                       jAdvantage_1 = 1
                                                     End If
                                                   End If

                                                   ' Frend7 is the other of P/Q relative to D, the
                                                   ' table 12 row's key. The chain closes only when
                                                   ' this table 15 row also holds D in column 1 or 2;
                                                   ' otherwise jAdvantage_2 stays 0 and nothing is
                                                   ' called. Example: D=40, P=17, Q=40 gives Frend7=17.
                                                   jAdvantage_2 = 0
                                                   If jAdvantage_2 = 0 Then
                                                     If D = P Then
                                                       Frend7 = Q
                                                       jAdvantage_2 = 1
                                                     End If
                                                   End If

                                                   If jAdvantage_2 = 0 Then
                                                     If D = Q Then
                                                       Frend7 = P
                                                       jAdvantage_2 = 1
                                                     End If
                                                   End If

                                                   ' Final gate: when both partners are found and both
                                                   ' fail fAdvantage_loss, fMass3_Mass26 receives A
                                                   ' from the outermost row, with 10 and 2. The same A
                                                   ' is passed again for every other chain that reaches
                                                   ' it.
                                                   If jAdvantage_1 = 1 And jAdvantage_2 = 1 Then
                                                     '--------------------------------------------
                                                     If myGlobalData.f2.fAdvantage_loss(Frend6) = False And myGlobalData.f2.fAdvantage_loss(Frend7) = False Then fMass3_Mass26(A, -1, 10, 2, -1, -1, -1, -1)
                                                   End If
                                                 End If
                                             End Select
                                           Next
                                         End If
                                       End If
                                     End If
                                   End If
                               End Select
                             Next
                           End If
                         End If
                       End If
                   End Select
                 Next
               End If
             End If
         End Select
       Next
     End If
   Next

   '------------------------------------------
   For k1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
     ' Same search as the first pass, run over the Protivnik tables. Every fAdvantage_loss test
     ' becomes fAdvantage_prize_4Z and the final call passes 1 instead of 2. The matching rules
     ' for E/I, H/K/D_3, F/J, M/N and P/Q are unchanged.
     A = myGlobalData.vPozicProtivnik27(k1, 0)
     E = myGlobalData.vPozicProtivnik27(k1, 1)
     I = myGlobalData.vPozicProtivnik27(k1, 2)
     A_3 = myGlobalData.vPozicProtivnik27(k1, 3)
     A_4 = myGlobalData.vPozicProtivnik27(k1, 4)
     If True Then
       For k2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
         C = myGlobalData.vPozicProtivnik27(k2, 0)
         Select Case C
           Case A
             B = myGlobalData.vPozicProtivnik27(k2, 0)
             F = myGlobalData.vPozicProtivnik27(k2, 1)
             J = myGlobalData.vPozicProtivnik27(k2, 2)
             B_3 = myGlobalData.vPozicProtivnik27(k2, 3)
             B_4 = myGlobalData.vPozicProtivnik27(k2, 4)
             If True Then
               If True Then
                 ' Table 12 rows keyed by E or I, taken from the Protivnik table.
                 For k3 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                   C = myGlobalData.vPozicProtivnik12(k3, 0)
                   Select Case C
                     Case E, I
                       D = myGlobalData.vPozicProtivnik12(k3, 0)
                       H = myGlobalData.vPozicProtivnik12(k3, 1)
                       K = myGlobalData.vPozicProtivnik12(k3, 2)
                       D_3 = myGlobalData.vPozicProtivnik12(k3, 3)
                       D_4 = myGlobalData.vPozicProtivnik12(k3, 4)
                       D_5 = myGlobalData.vPozicProtivnik12(k3, 5)
                       ' The companion columns 4 and 5 are tested with fAdvantage_prize_4Z here
                       ' instead of fAdvantage_loss.
                       If myGlobalData.f2.fAdvantage_prize_4Z(D_4) = False And myGlobalData.f2.fAdvantage_prize_4Z(D_5) = False Then

                         jAdvantage_13 = 0
                         If jAdvantage_13 = 0 Then
                           If C = E Then
                             Frend1 = I
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 0 Then
                           If C = I Then
                             Frend1 = E
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 1 Then '-------A22222222222222222222222222222222222222222222222

                           If myGlobalData.f2.fAdvantage_prize_4Z(Frend1) = False Then

                             ' Rows keyed by any of H, K or D_3 in the Protivnik table 27; their M
                             ' and N key the table 15 search.
                             For k4 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                               C = myGlobalData.vPozicProtivnik27(k4, 0)
                               Select Case C
                                 Case H, K, D_3
                                   L = myGlobalData.vPozicProtivnik27(k4, 0)
                                   M = myGlobalData.vPozicProtivnik27(k4, 1)
                                   N = myGlobalData.vPozicProtivnik27(k4, 2)
                                   L_3 = myGlobalData.vPozicProtivnik27(k4, 3)
                                   L_4 = myGlobalData.vPozicProtivnik27(k4, 4)
                                   If True Then

                                     jAdvantage_23 = 0
                                     If jAdvantage_23 = 0 Then
                                       If C = H Then
                                         Frend2 = K
                                         Frend3 = D_3
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 0 Then
                                       If C = K Then
                                         Frend2 = H
                                         Frend3 = D_3
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 0 Then
                                       If C = D_3 Then
                                         Frend2 = H
                                         Frend3 = K
                                         jAdvantage_23 = 1
                                       End If
                                     End If

                                     If jAdvantage_23 = 1 Then
                                       jAdvantage_33 = 0
                                       If jAdvantage_33 = 0 Then
                                         If Frend2 = F Then
                                           Frend4 = J
                                           Frend5 = Frend3
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend2 = J Then
                                           Frend4 = F
                                           Frend5 = Frend3
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend3 = F Then
                                           Frend4 = J
                                           Frend5 = Frend2
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 0 Then
                                         If Frend3 = J Then
                                           Frend4 = F
                                           Frend5 = Frend2
                                           jAdvantage_33 = 1
                                         End If
                                       End If

                                       If jAdvantage_33 = 1 Then
                                         If myGlobalData.f2.fAdvantage_prize_4Z(Frend4) = False And myGlobalData.f2.fAdvantage_prize_4Z(Frend5) = False Then
                                           ' Table 15 rows keyed by M or N; columns 6 and 7 are
                                           ' now filtered with fAdvantage_prize_4Z.
                                           For k5 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                             C = myGlobalData.vPozicProtivnik15(k5, 0)
                                             Select Case C
                                               Case M, N
                                                 O = myGlobalData.vPozicProtivnik15(k5, 0)
                                                 P = myGlobalData.vPozicProtivnik15(k5, 1)
                                                 Q = myGlobalData.vPozicProtivnik15(k5, 2)
                                                 O_6 = myGlobalData.vPozicProtivnik15(k5, 6)
                                                 O_7 = myGlobalData.vPozicProtivnik15(k5, 7)
                                                 O_3 = myGlobalData.vPozicProtivnik15(k5, 3)
                                                 If myGlobalData.f2.fAdvantage_prize_4Z(O_6) = False And myGlobalData.f2.fAdvantage_prize_4Z(O_7) = False Then
                                                   jAdvantage_1 = 0
                                                   If jAdvantage_1 = 0 Then
                                                     If C = M Then
                                                       Frend6 = N
                                                       jAdvantage_1 = 1
                                                     End If
                                                   End If

                                                   If jAdvantage_1 = 0 Then
                                                     If C = N Then
                                                       Frend6 = M
                                                       jAdvantage_1 = 1
                                                     End If
                                                   End If

                                                   jAdvantage_2 = 0
                                                   If jAdvantage_2 = 0 Then
                                                     If D = P Then
                                                       Frend7 = Q
                                                       jAdvantage_2 = 1
                                                     End If
                                                   End If

                                                   If jAdvantage_2 = 0 Then
                                                     If D = Q Then
                                                       Frend7 = P
                                                       jAdvantage_2 = 1
                                                     End If
                                                   End If

                                                   ' Reached under the same linkage rules as the first
                                                   ' pass. The fourth argument 1 is what sets these
                                                   ' calls apart from the first pass's 2.
                                                   If jAdvantage_1 = 1 And jAdvantage_2 = 1 Then
                                                     '--------------------------------------------
                                                     If myGlobalData.f2.fAdvantage_prize_4Z(Frend6) = False And myGlobalData.f2.fAdvantage_prize_4Z(Frend7) = False Then fMass3_Mass26(A, -1, 10, 1, -1, -1, -1, -1)
                                                   End If
                                                 End If
                                             End Select
                                           Next
                                         End If
                                       End If
                                     End If
                                   End If
                               End Select
                             Next
                           End If
                         End If
                       End If
                   End Select
                 Next
               End If
             End If
         End Select
       Next
     End If
   Next

 End Sub
#End Region

#Region "Private Sub fF4Z_2_Plus_2_3Z()"
 Private Sub fF4Z_2_Plus_2_3Z()
   Dim A As Integer
   Dim B As Integer
   Dim C As Integer
   Dim D As Integer
   Dim E As Integer
   Dim F As Integer
   Dim G As Integer
   Dim I As Integer
   Dim K As Integer
   Dim L As Integer
   Dim M As Integer
   Dim N As Integer
   Dim O As Integer
   Dim P As Integer
   Dim Q As Integer
   Dim R As Integer
   Dim S As Integer
   Dim T As Integer
   Dim jAdvantage_13 As Integer
   Dim Frend1 As Integer
   Dim iR As Integer
   Dim iG As Integer
   Dim iH As Integer


   '----------------------------------------------
   For iR = 0 To myGlobalData.vNumPozicIgrok20 - 1
     ' Only columns 0 and 1 of the table 20 row drive the search. A is the key joined to table 15,
     ' and F must fail fAdvantage_loss or the whole row is skipped.
     A = myGlobalData.vPozicIgrok20(iR, 0)
     F = myGlobalData.vPozicIgrok20(iR, 1)
     K = myGlobalData.vPozicIgrok20(iR, 3)
     N = myGlobalData.vPozicIgrok20(iR, 4)
     Q = myGlobalData.vPozicIgrok20(iR, 5)
     If myGlobalData.f2.fAdvantage_loss(F) = False Then

       ' Takes every table 15 row with key A. G and L (columns 1 and 2) key the table 27 search,
       ' and O and R (columns 6 and 7) must both fail fAdvantage_loss.
       For iG = 0 To myGlobalData.vNumPozicIgrok15 - 1
         B = myGlobalData.vPozicIgrok15(iG, 0)
         Select Case B
           Case A
             'A--------------------------------------------
             C = myGlobalData.vPozicIgrok15(iG, 0)
             G = myGlobalData.vPozicIgrok15(iG, 1)
             L = myGlobalData.vPozicIgrok15(iG, 2)
             O = myGlobalData.vPozicIgrok15(iG, 6)
             R = myGlobalData.vPozicIgrok15(iG, 7)
             T = myGlobalData.vPozicIgrok15(iG, 3)
             'Series2
             If myGlobalData.f2.fAdvantage_loss(O) = False And myGlobalData.f2.fAdvantage_loss(R) = False Then

               If True Then
                 'Самая первая

                 For iH = 0 To myGlobalData.vNumPozicIgrok27 - 1
                   D = myGlobalData.vPozicIgrok27(iH, 0)
                   Select Case D
                     Case G, L
                       'Самая последняя
                       E = myGlobalData.vPozicIgrok27(iH, 0)
                       I = myGlobalData.vPozicIgrok27(iH, 1)
                       M = myGlobalData.vPozicIgrok27(iH, 2)
                       P = myGlobalData.vPozicIgrok27(iH, 3)
                       S = myGlobalData.vPozicIgrok27(iH, 4)
                       If myGlobalData.f2.fAdvantage_loss(I) = False And myGlobalData.f2.fAdvantage_loss(M) = False Then

                         ' Frend1 is the other of G/L from the matched key, with G taking priority
                         ' if G equals L. Because the case branch already required D to be G or L,
                         ' the flag is always set. Example: G=12, L=30, D=30 gives Frend1=12.
                         jAdvantage_13 = 0

                         If jAdvantage_13 = 0 Then
                           If D = G Then
                             Frend1 = L
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 0 Then
                           If D = L Then
                             Frend1 = G
                             jAdvantage_13 = 1
                           End If
                         End If


                         If jAdvantage_13 = 1 Then '-------A22222222222222222222222222222222222222222222222
                           'Середина

                           If myGlobalData.f2.fAdvantage_loss(Frend1) = False Then
                             ' Two separate calls, one per value of the table 27 row, each with -1
                             ' in the second position. A value reached through several table 15 or
                             ' table 20 rows is passed again each time.
                             fMass3_Mass26(I, -1, 10, 2, -1, -1, -1, -1)
                             fMass3_Mass26(M, -1, 10, 2, -1, -1, -1, -1)
                           End If
                         End If

                       End If
                   End Select
                 Next
               End If
             End If

         End Select
       Next

     End If
   Next

   '----------------------------------------------
   For iR = 0 To myGlobalData.vNumPozicProtivnik20 - 1
     ' Mirror of the pass above on the Protivnik tables, testing with fAdvantage_prize_4Z and
     ' passing 1 instead of 2.
     A = myGlobalData.vPozicProtivnik20(iR, 0)
     F = myGlobalData.vPozicProtivnik20(iR, 1)
     K = myGlobalData.vPozicProtivnik20(iR, 3)
     N = myGlobalData.vPozicProtivnik20(iR, 4)
     Q = myGlobalData.vPozicProtivnik20(iR, 5)
     ' F from the Protivnik table 20 row must fail fAdvantage_prize_4Z before any table 15 row is
     ' examined.
     If myGlobalData.f2.fAdvantage_prize_4Z(F) = False Then
       For iG = 0 To myGlobalData.vNumPozicProtivnik15 - 1
         B = myGlobalData.vPozicProtivnik15(iG, 0)
         Select Case B
           Case A
             'A--------------------------------------------
             C = myGlobalData.vPozicProtivnik15(iG, 0)
             G = myGlobalData.vPozicProtivnik15(iG, 1)
             L = myGlobalData.vPozicProtivnik15(iG, 2)
             O = myGlobalData.vPozicProtivnik15(iG, 6)
             R = myGlobalData.vPozicProtivnik15(iG, 7)
             T = myGlobalData.vPozicProtivnik15(iG, 3)
             'Series2
             If myGlobalData.f2.fAdvantage_prize_4Z(O) = False And myGlobalData.f2.fAdvantage_prize_4Z(R) = False Then

               If True Then
                 'Самая первая

                 For iH = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                   D = myGlobalData.vPozicProtivnik27(iH, 0)
                   Select Case D
                     Case G, L
                       'Самая последняя
                       E = myGlobalData.vPozicProtivnik27(iH, 0)
                       I = myGlobalData.vPozicProtivnik27(iH, 1)
                       M = myGlobalData.vPozicProtivnik27(iH, 2)
                       P = myGlobalData.vPozicProtivnik27(iH, 3)
                       S = myGlobalData.vPozicProtivnik27(iH, 4)

                       ' Both values of the Protivnik table 27 row must fail fAdvantage_prize_4Z;
                       ' these are the values passed on below.
                       If myGlobalData.f2.fAdvantage_prize_4Z(I) = False And myGlobalData.f2.fAdvantage_prize_4Z(M) = False Then

                         jAdvantage_13 = 0

                         If jAdvantage_13 = 0 Then
                           If D = G Then
                             Frend1 = L
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 0 Then
                           If D = L Then
                             Frend1 = G
                             jAdvantage_13 = 1
                           End If
                         End If

                         If jAdvantage_13 = 1 Then '-------A22222222222222222222222222222222222222222222222
                           'Середина

                           If myGlobalData.f2.fAdvantage_prize_4Z(Frend1) = False Then
                             ' Same pair of calls as the first pass, but with 1 as the fourth
                             ' argument.
                             fMass3_Mass26(I, -1, 10, 1, -1, -1, -1, -1)
                             fMass3_Mass26(M, -1, 10, 1, -1, -1, -1, -1)
                           End If
                         End If
                       End If

                   End Select
                 Next
               End If
             End If
         End Select
       Next

     End If
   Next

 End Sub
#End Region

#Region "Private Sub fFClosedCageOfDagger_3ZZero()"
 ''' <summary>
 ''' Walks every position of a square grid of side vSizePole2. For each position that
 ''' fCourseIsResolved_2 reports as not resolved, it finds table 27 rows keyed by that position. For
 ''' each of the row's two values whose partner passes the f2 test, it calls fMass3_Mass26 with the
 ''' position as the second argument and 14. The Igrok half runs only when Igrok is the string "0"
 ''' and the Protivnik half only when Protivnik is "0"; both can run in one call.
 ''' </summary>
 Private Sub fFClosedCageOfDagger_3ZZero()
   Dim A As Integer
   Dim B As Integer
   Dim C As Integer
   Dim D As Integer
   Dim E As Integer
   Dim F As Integer
   Dim G As Integer
   Dim H As Integer
   Dim I As Integer
   Dim vi As Integer

   ' Igrok is compared as a string, and the whole block is skipped for any other value.
   If myGlobalData.Igrok = "0" Then
     ' The row counter is the shared field myGlobalData.vvj rather than a local. This loop
     ' therefore changes that field and leaves it at its final loop value for any code that reads
     ' it afterwards.
     For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
       For vi = 0 To myGlobalData.vSizePole2 - 1
         ' Row-major index: with vSizePole2 = 15, row vvj = 2 and column vi = 3 give H = 2*15+3 =
         ' 33. A holds the same index and is what column 0 of table 27 is compared against.
         H = myGlobalData.vvj * myGlobalData.vSizePole2 + vi
         A = H

         ' Positions for which fCourseIsResolved_2(A, 1) returns True are skipped. The second
         ' argument is 1 here and 2 in the Protivnik half.
         If myGlobalData.f2.fCourseIsResolved_2(A, 1) = False Then

           ' All of table 27 is scanned for each grid position, so the work grows with the grid
           ' area times the table length.
           For C = 0 To myGlobalData.vNumPozicIgrok27 - 1
             B = myGlobalData.vPozicIgrok27(C, 0)
             Select Case B
               Case A
                 D = myGlobalData.vPozicIgrok27(C, 0)
                 E = myGlobalData.vPozicIgrok27(C, 1)
                 F = myGlobalData.vPozicIgrok27(C, 2)
                 G = myGlobalData.vPozicIgrok27(C, 3)
                 I = myGlobalData.vPozicIgrok27(C, 4)
                 If True Then
                   ' The two values are cross-checked. F is passed only if E fails
                   ' fAdvantage_loss, and E only if F does, each with A as the second argument, 14
                   ' and 2. Both calls happen when both values fail the test; neither happens when
                   ' both pass it.
                   If myGlobalData.f2.fAdvantage_loss(E) = False Then
                     fMass3_Mass26(F, A, 14, 2, -1, -1, -1, -1)
                   End If
                   If myGlobalData.f2.fAdvantage_loss(F) = False Then
                     fMass3_Mass26(E, A, 14, 2, -1, -1, -1, -1)
                   End If
                 End If

             End Select

           Next
         End If
       Next
     Next
   End If

   ' Same walk for the Protivnik side. It runs only when Protivnik is "0", asks
   ' fCourseIsResolved_2 with 2, tests with fAdvantage_prize_4Z and passes 1 to fMass3_Mass26. It
   ' again uses myGlobalData.vvj as its counter.
   If myGlobalData.Protivnik = "0" Then
     For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
       For vi = 0 To myGlobalData.vSizePole2 - 1
         H = myGlobalData.vvj * myGlobalData.vSizePole2 + vi
         A = H

         If myGlobalData.f2.fCourseIsResolved_2(A, 2) = False Then
           For C = 0 To myGlobalData.vNumPozicProtivnik27 - 1
             B = myGlobalData.vPozicProtivnik27(C, 0)
             Select Case B
               Case A
                 D = myGlobalData.vPozicProtivnik27(C, 0)
                 E = myGlobalData.vPozicProtivnik27(C, 1)
                 F = myGlobalData.vPozicProtivnik27(C, 2)
                 G = myGlobalData.vPozicProtivnik27(C, 3)
                 I = myGlobalData.vPozicProtivnik27(C, 4)
                 If True Then
                   ' Same cross-check as the Igrok half: each value is passed only when the other
                   ' fails fAdvantage_prize_4Z.
                   If myGlobalData.f2.fAdvantage_prize_4Z(E) = False Then
                     fMass3_Mass26(F, A, 14, 1, -1, -1, -1, -1)
                   End If
                   If myGlobalData.f2.fAdvantage_prize_4Z(F) = False Then
                     fMass3_Mass26(E, A, 14, 1, -1, -1, -1, -1)
                   End If
                 End If
             End Select
           Next
         End If
       Next
     Next
   End If

 End Sub
#End Region

End Class

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim dart21 As Integer
    Dim dart22 As Integer
    Dim dart23 As Integer
    Dim WuerfeS2 As Short

    'Arraywerte

    ''' <summary>
    ''' Scores one turn of the second player from TextBox10–12. Every box is parsed and marked even
    ''' after an earlier one fails, but the score changes only if all three pass.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' wertok starts at 1 on every click. Any rejected dart sets it to 0, which skips all
        ' scoring below.
        wertok = 1
        spielstart = 1 'spiel gestartet

        'dart1
        tdTest = TextBox10.Text 'tdTest= textbox1
        ' tdOk and DoubleOver are reset for each dart, otherwise a flag from the previous box
        ' would carry over.
        tdOk = False 'tdOk = false
        DoubleOver = False 'Doubleover = false

        ' The checks are exact matches, so "b " with a space falls through to ERR. "b" is the
        ' single bull (25) and the "BE" forms are the bull's eye (50).
        If TextBox10.Text = "b" Or TextBox10.Text = "B" Then  'wenn textbox1 gleich b oder B, dann:
            dart21 = 25 'dart21 = 25
            tdOk = True ' tdOk = true
        End If

        If TextBox10.Text = "BE" Or TextBox10.Text = "be" Or TextBox10.Text = "Be" Or TextBox10.Text = "bE" Then 'wenn textbox1 gleich BE, be, Be oder bE
            dart21 = 50 'dart1 = 50
            tdOk = True 'tdOk = true
        End If

        'Eingabe Td
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox10.Text, 2)) Then 'wenn t oder T als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            ' "t20" gives 60. Unlike the double branch, no range check is made here.
            dart21 = CInt(Mid(TextBox10.Text, 2)) 'dart1 = die Zahlen der eingabe
            dart21 = dart21 * 3 'dart1 = dart1 *3
            tdOk = True ' tdOk= true
        End If
        'Eingabe Dd
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox10.Text, 2)) Then ' wenn d oder D als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            dart21 = CInt(Mid(TextBox10.Text, 2))
            ' Only values below 21, or 25, are doubled, so "d25" gives 50. Any other number keeps
            ' its raw value and sets DoubleOver, so the box is marked Falsch.
            If dart21 < 21 Or dart21 = 25 Then
                dart21 = dart21 * 2
                tdOk = True
            Else : tdOk = True
                DoubleOver = True
            End If
        End If

        ' tdOk skips the direct conversion, because prefixed text like "t20" is not numeric.
        If IsNumeric(TextBox10.Text) Or tdOk = True Then ' wenn eine Zahl eingegeben, oder tdOK durchlaufen ist
            If tdOk = False Then ' wenn tdOK nicht durchlaufen wurde.
                dart21 = TextBox10.Text 'dart1 = textbox1
            End If
            wertsub = wertpruefen(dart21) ' wertsub = Funktion werpruefen(dart1)
            ' A 0 from wertpruefen or a double out of range rejects the dart. The marker is
            ' appended so the entry stays visible.
            If wertsub = 0 Or DoubleOver = True Then 'wenn wertsub = 0 oder Doubleover
                TextBox10.Text = TextBox10.Text & " Falsch" 'wird in textbox1 Falsch angehangen
                wertok = 0
            End If
        ElseIf TextBox10.Text <> "" And tdOk = False Then ' sonst wenn textbox1 ungleich leer ist
            TextBox10.Text = TextBox10.Text & " ERR" 'wird textbox1 "ERR" angehangen
            wertok = 0
        End If

        'dart2
        tdTest = TextBox11.Text 'tdTest= textbox2
        tdOk = False 'tdOk = false
        DoubleOver = False 'Doubleover = false
        If TextBox11.Text = "b" Or TextBox11.Text = "B" Then  'wenn textbox2 gleich b oder B, dann:
            dart22 = 25 'dart22 = 25
            tdOk = True ' tdOk = true
        End If

        If TextBox11.Text = "BE" Or TextBox11.Text = "be" Or TextBox11.Text = "Be" Or TextBox11.Text = "bE" Then  'wenn textbox2 gleich BE, be, Be oder bE
            dart22 = 50 'dart22 = 50
            tdOk = True ' tdOk = true
        End If
        'Eingabe Td
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox11.Text, 2)) Then 'wenn t oder T als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            dart22 = CInt(Mid(TextBox11.Text, 2)) 'dart22 = die Zahlen der eingabe
            dart22 = dart22 * 3 'dart22 = dart2 *3
            tdOk = True ' tdOk= true
        End If
        'Eingabe Dd
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox11.Text, 2)) Then 'wenn d oder D als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            dart22 = CInt(Mid(TextBox11.Text, 2)) 'dart22 = die Zahlen der eingabe
            If dart22 < 21 Or dart22 = 25 Then
                dart22 = dart22 * 2
                tdOk = True
            Else : tdOk = True
                DoubleOver = True
            End If
        End If
        If IsNumeric(TextBox11.Text) Or tdOk = True Then 'wenn eine Zahl eingegeben, oder tdOK durchlaufen ist
            If tdOk = False Then ' wenn tdOK nicht durchlaufen wurde.
                dart22 = TextBox11.Text 'dart22 = textbox2
            End If
            wertsub = wertpruefen(dart22) ' wertsub = Funktion werpruefen(dart2)
            If wertsub = 0 Or DoubleOver = True Then 'wenn wertsub = 0 oder Doubleover
                TextBox11.Text = TextBox11.Text & " Falsch" 'wird in textbox2 Falsch angehangen
                wertok = 0
            End If
        ElseIf TextBox11.Text <> "" And tdOk = False Then 'wenn textbox2 ungleich leer ist
            TextBox11.Text = TextBox11.Text & " ERR" 'wird textbox2 "ERR" angehangen
            wertok = 0
        End If

        'dart3
        tdTest = TextBox12.Text 'tdTest= textbox3
        tdOk = False 'tdOk = false
        DoubleOver = False 'Doubleover = false
        If TextBox12.Text = "b" Or TextBox12.Text = "B" Then  'wenn textbox3 gleich b oder B, dann:
            dart23 = 25 'dart23 = 25
            tdOk = True ' tdOk = true
        End If
        If TextBox12.Text = "BE" Or TextBox12.Text = "be" Or TextBox12.Text = "Be" Or TextBox12.Text = "bE" Then  'wenn textbox3 gleich BE, be, Be oder bE
            dart23 = 50 'dart3 = 50
            tdOk = True ' tdOk = true
        End If
        'Eingabe Td
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox12.Text, 2)) Then 'wenn t oder T als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            dart23 = CInt(Mid(TextBox12.Text, 2)) 'dart23 = die Zahlen der eingabe
            dart23 = dart23 * 3 'dart23 = dart3 *3
            tdOk = True ' tdOk= true
        End If
        'Eingabe Dd
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox12.Text, 2)) Then 'wenn d oder D als erster Buchstabe eingegeben, und Rest eine Zahl Ergibt dann...
            dart23 = CInt(Mid(TextBox12.Text, 2)) 'dart23 = die Zahlen der eingabe
            If dart23 < 21 Or dart23 = 25 Then
                dart23 = dart23 * 2
                tdOk = True
            Else : tdOk = True
                DoubleOver = True
            End If
        End If
        If IsNumeric(TextBox12.Text) Or tdOk = True Then 'wenn eine zahl eingegeben, oder tdOK durchlaufen ist
            If tdOk = False Then 'wenn tdOK nicht durchlaufen wurde.
                dart23 = TextBox12.Text 'dart23 = textbox3
            End If
            wertsub = wertpruefen(dart23) ' wertsub = Funktion werpruefen(dart3)
            If wertsub = 0 Or DoubleOver = True Then 'wenn wertsub = 0 oder Doubleover
                TextBox12.Text = TextBox12.Text & " Falsch" 'wird in textbox3 Falsch angehangen
                wertok = 0
            End If
        ElseIf TextBox12.Text <> "" And tdOk = False Then 'wenn textbox3 ungleich leer ist
            TextBox12.Text = TextBox12.Text & " ERR" 'wird textbox3 "ERR" angehangen
            wertok = 0
        End If

        If wertok = 1 Then ' wenn wert.ok = 1
            ' Throws are stored and counted before the finish and bust checks, so a busted turn
            ' still adds 3 to WuerfeS2. Row 2 of Wurfspeicher belongs to this player.
            Wurfspeicher(2, WuerfeS2 + 1) = dart21
            Wurfspeicher(2, WuerfeS2 + 2) = dart22
            Wurfspeicher(2, WuerfeS2 + 3) = dart23
            WuerfeS2 = WuerfeS2 + 3
            ' Label2.Text holds the remaining score. Arithmetic and comparisons on it rely on VB
            ' converting the text to a number, so non-numeric text there throws. Only an exact
            ' remainder of 0 takes the finish path.
            If Label2.Text - dart21 - dart22 - dart23 = 0 Then ' wenn restpunkte -dart1 -dart2 -dart3 = 0
                ' Each nonzero dart overwrites wertok, so only the last nonzero dart decides the
                ' finish. For "20", "D10", "" only dart22 decides. With a doubleout other than
                ' 2 or 3, wertok stays 1 and any dart may finish.
                If dart21 <> 0 And doubleout = 2 Then ' doubleout = 2
                    wertok = wertdoublepruefen(dart21) 'wertok = funktion wertdoublepruefen(dart1)
                End If
                ' In triple-out mode a finish passes if either werttriplepruefen or, failing that,
                ' wertdoublepruefen returns 1.
                If dart21 <> 0 And doubleout = 3 Then 'sonst wenn doubleout = 3
                    wertok = werttriplepruefen(dart21) 'wertok = funktion werttriplepruefen(dart1)
                    If wertok = 0 Then 'wenn wertok = 0
                        wertok = wertdoublepruefen(dart21) 'wertok = funktion wertdoublepruefen(dart1)
                    End If
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart21 <> 0 And doubleout > 1 And dart21 < 21 And IsNumeric(TextBox10.Text) Then wertok = 0
                If dart22 <> 0 And doubleout = 2 Then 'sonst wenn doubleout = 2
                    wertok = wertdoublepruefen(dart22) 'wertok = funktion wertdoublepruefen(dart2)
                End If
                If dart22 <> 0 And doubleout = 3 Then 'sonst wenn doubleout = 3
                    wertok = werttriplepruefen(dart22) 'wertok = funktion werttriplepruefen(dart2)
                    If wertok = 0 Then 'wenn wertok = 0
                        wertok = wertdoublepruefen(dart22) 'wertok = funktion wertdoublepruefen(dart2)
                    End If ' ende
                End If
                If dart22 <> 0 And doubleout > 1 And dart22 < 21 And IsNumeric(TextBox11.Text) Then wertok = 0
                If dart23 <> 0 And doubleout = 2 Then 'sonst wenn doubleout = 2
                    wertok = wertdoublepruefen(dart23) 'wertok = funktion wertdoublepruefen(dart3)
                End If
                If dart23 <> 0 And doubleout = 3 Then 'sonst wenn doubleout = 3
                    wertok = werttriplepruefen(dart23) 'wertok = funktion werttriplepruefen(dart3)
                    If wertok = 0 Then 'wenn wertok = 0
                        wertok = wertdoublepruefen(dart23) 'wertok = funktion wertdoublepruefen(dart3)
                    End If ' ende
                End If
                If dart23 <> 0 And doubleout > 1 And dart23 < 21 And IsNumeric(TextBox12.Text) Then wertok = 0
                If wertok = 1 Then 'wenn wertok = 1
                    Label2.Text = Label2.Text - dart21 - dart22 - dart23 ' label2.text = label2.text - dart1 - dart2 - dart3
                    ' Empty boxes after the finishing dart are not thrown darts. Finishing with
                    ' the second dart gives 3 - 1 = 2 more throws.
                    If TextBox12.Text = "" Then
                        WuerfeS2 = WuerfeS2 - 1
                    End If
                    If TextBox11.Text = "" Then
                        WuerfeS2 = WuerfeS2 - 1
                    End If
                    wavabspielen(dart21 + dart22 + dart23) 'funktion wavabspielen(dart1 + dart2 + dart3)
                    Platz = Platz + 1 'Platz verschieben
                    ' Platz is advanced before reading, so the first finish shows Platztext(1).
                    TextBox10.Text = Platztext(Platz) 'TB1 mit textbox1 = Platztext array(platz)
                    TextBox11.Text = "" ' TB2 leeren
                    TextBox12.Text = "" 'TB3 leeren
                    wertok = 0 ' wertok = 0 (macht einstimmig das die 3 Würfe zwar gewertet werden aber erst auf dem technischen Weg vollstädig nach vorne gelangen)
                Else ' sonst
                    ' On a bust Label2 is not changed, so the turn scores nothing.
                    TextBox10.Text = "überworfen" 'textbox1 mit überworfen füllen
                    TextBox11.Text = "" 'TB2 leeren
                    TextBox12.Text = "" 'TB3 leeren
                    wertok = 0 'wertok = 0
                End If
            Else 'sonst
                ' Example: 40 left, darts 20 and 19 leave 1, which busts in both modes. With
                ' doubleout = 3, a remainder of 2 is still accepted. A negative remainder fails
                ' both tests and reaches the ElseIf.
                If Label2.Text - dart21 - dart22 - dart23 >= doubleout Or (doubleout = 3 And Label2.Text - dart21 - dart22 - dart23 >= 2) Then ' wenn restpunkte -dart1 -dart2 -dart3 >= doubleout oder (doubleout = 3 und restpunkte -dart1 -dart2 -dart3 >= 2) Then
                    wavabspielen(dart21 + dart22 + dart23) ' wavabspielen(dart1 + dart2 + dart3)
                    Label2.Text = Label2.Text - dart21 - dart22 - dart23 'label.text2 = label2.text -dart1 -dart2 -dart3
                    TextBox10.Text = "" ' textbox 1 leeren
                    TextBox11.Text = "" 'tb2 leeren
                    TextBox12.Text = "" 'tb3 leeren
                    wertok = 0 ' wertok = 0 (macht einstimmig das die 3 Würfe zwar gewertet werden aber erst auf dem technischen Weg vollstädig nach vorne gelangen)
                ElseIf (Label2.Text - dart21 - dart22 - dart23 < doubleout And Label2.Text - dart21 - dart22 - dart23 <> 0) Then ' wenn vorherige Bedingung nicht aber(restpunkte -dart1 -dart2 -dart3 <doubleout und restpunkte-dart1-dart2-dart3<> 0)
                    TextBox10.Text = "überworfen" 'tb1 mi überworfen füllen
                    TextBox11.Text = "" 'tb2 leeren
                    TextBox12.Text = ""
                    wertok = 0
                End If
            End If
            Label13.Text = "" 'label13 leer füllen
            ' Dreida runs whenever the remaining score is 0 after this turn.
            If Label2.Text = 0 Then ' wenn label2.text = 0
                Dreida() ' funktion dreida aufrufen
            End If
            If startwert = 501 Then 'wenn startwert = 501
                ' WuerfeS2 is compared only to exact counts of 3, 6 and 9. 350 is 180 + 170, the
                ' most six darts can score with a double finish. 360 is 2 x 180 under triple-out.
                If WuerfeS2 = 3 AndAlso (Label2.Text < 351 Or (Label2.Text < 361 And doubleout = 3)) Then ' wenn wurfeingaben 3 und (restpunkte unter 351 oder restpunkte unter 361 und doubelout 3) dann
                    Label16.Visible = True 'label16 anzeigen
                End If
                If WuerfeS2 = 6 Then 'wenn würfeeingaben 6 dann
                    If Label2.Text < 171 Or (Label2.Text < 181 And doubleout = 3) Then 'wenn restpunkte < 171 oder restpunkte < 181 und doubelout = 3 dann
                        Label16.Visible = True 'label16 anzeigen
                    Else : Label16.Visible = False 'ansonsten label16 ausblenden
                    End If
                End If
                ' This block must run after the one above. That block sets the hint from the
                ' range, and this one only hides it again for the listed remainders.
                If WuerfeS2 = 6 Then 'wenn wurfeingaben = 6 dann
                    If Label2.Text < 171 Or (Label2.Text < 181 And doubleout = 3) Then 'wenn restpunkte < 171 oder restpunkte < 181 und doubelout = 3 dann
                        If doubleout = 2 Then 'wenn doubleout = 2 dann
                            Select Case Label2.Text 'Label2 auswählen
                                ' 159, 162, 163, 165, 166, 168 and 169 are the remainders below
                                ' 171 that cannot be checked out on a double with three darts.
                                Case 169 'wenn text zu = 169
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 168 'wenn text zu = 168
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 166 'wenn text zu = 166
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 165 'wenn text zu = 165
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 163 'wenn text zu = 163
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 162 'wenn text zu = 162
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 159 'wenn text zu = 159
                                    Label16.Visible = False 'label16 unsichtbar
                            End Select
                        End If
                        If doubleout = 3 Then 'wenndoubleout = 3 dann
                            Select Case Label2.Text 'label2 wählen
                                ' In triple-out mode these listed remainders below 181 also hide
                                ' the hint.
                                Case 179 'wenn text zu = 179
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 178 'wenn text zu = 178
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 176 'wenn text zu = 176
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 175 'wenn text zu = 175
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 173 'wenn text zu = 173
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 172 'wenn text zu = 172
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 169 'wenn text zu = 169
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 166 'wenn text zu = 166
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 163 'wenn text zu = 163
                                    Label16.Visible = False 'label16 unsichtbar
                            End Select
                        End If
                    Else : Label16.Visible = False
                    End If
                End If

                ' After nine darts without a finish, the hint is hidden.
                If WuerfeS2 = 9 AndAlso Label2.Text <> 0 Then 'wenn wurfeingaben 9 und restpunkte <> 0 dann
                    Label16.Visible = False ' label16 ausblenden
                End If


            End If
            If startwert = 301 Then 'wenn startwert = 301
                ' At 301 the same range and remainder tests apply after the first turn. The hint
                ' is hidden at six darts unless the player has finished.
                If WuerfeS2 = 3 Then 'wenn wurfeingaben 3 dann
                    If Label2.Text < 171 Or (Label2.Text < 181 And doubleout = 3) Then 'wenn restpunkte < 171 oder restpunkte < 181 und doubelout = 3 dann
                        Label16.Visible = True 'label16 anzeigen
                        If doubleout = 2 Then 'wenndoubleout = 2 dann
                            Select Case Label2.Text 'label2 wählen
                                Case 169 'wenn text zu = 169
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 168 'wenn text zu = 168
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 166 'wenn text zu = 166
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 165 'wenn text zu = 165
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 163 'wenn text zu = 163
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 162 'wenn text zu = 162
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 159 'wenn text zu = 159
                                    Label16.Visible = False 'label16 unsichtbar
                            End Select
                        End If
                        If doubleout = 3 Then 'wenn doubleout = 3 dann
                            Select Case Label2.Text 'label2 wählen
                                Case 179 'wenn text zu = 179
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 178 'wenn text zu = 178
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 176 'wenn text zu = 176
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 175 'wenn text zu = 175
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 173 'wenn text zu = 173
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 172 'wenn text zu = 172
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 169 'wenn text zu = 169
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 166 'wenn text zu = 166
                                    Label16.Visible = False 'label16 unsichtbar
                                Case 163 'wenn text zu = 163
                                    Label16.Visible = False 'label16 unsichtbar
                            End Select
                        End If
                    Else : Label16.Visible = False
                    End If
                End If
                ' Any score left after two turns ends the hint.
                If WuerfeS2 = 6 Then 'wenn würfeingaben = 6 dann
                    If Label2.Text <> 0 Then 'wenn restpunkte <> 0 dann
                        Label16.Visible = False 'label16 unsichtbarmachen
                    End If
                End If
            End If
        End If
        ' These resets must stay at the very end. An empty box matches no parse branch, so it
        ' keeps this 0 and counts as a missed dart on the next click.
        dart21 = 0 ' dart1 = 0
        dart22 = 0 ' dart2 = 0
        dart23 = 0 ' dart3 = 0
    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch values in points for the three darts of the click being handled. They are reset to 0
    ''' at the end of every click, so a box left empty adds 0 to the turn.
    ''' </summary>
    Dim dart61 As Integer
    Dim dart62 As Integer
    Dim dart63 As Integer

    ''' <summary>
    ''' Scores one three-dart turn for player 6, whose remaining score is in Label6, as the
    ''' turns of players 1 to 5 do.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Any refused dart sets wertok to 0. The turn is stored and scored only if it is still 1
        ' after all three boxes are checked, so one bad entry throws away the whole turn and
        ' leaves Label6 unchanged.
        wertok = 1
        spielstart = 1
        ' tdTest keeps the raw text so its first character can be read as a prefix. Mid on an
        ' empty string gives "", so an empty box matches no prefix.
        tdTest = TextBox22.Text
        tdOk = False
        DoubleOver = False

        ' "b" in either case is the single bull, 25. "be" in any mix of case is the bullseye, 50.
        ' Neither starts with t or d, so the prefix checks below leave them alone.
        If TextBox22.Text = "b" Or TextBox22.Text = "B" Then
            dart61 = 25
            tdOk = True
        End If
        If TextBox22.Text = "BE" Or TextBox22.Text = "be" Or TextBox22.Text = "Be" Or TextBox22.Text = "bE" Then
            dart61 = 50
            tdOk = True
        End If
        ' A "t" prefix triples the number after it, for example "t20" gives 20 * 3 = 60. There is
        ' no range check here: "t25" becomes 75, which wertpruefen then refuses. "t" with nothing
        ' numeric after it is not accepted and falls through to ERR.
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox22.Text, 2)) Then
                dart61 = CInt(Mid(TextBox22.Text, 2))
                dart61 = dart61 * 3
                tdOk = True
            End If
        End If
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox22.Text, 2)) Then
                dart61 = CInt(Mid(TextBox22.Text, 2))
                ' Only 1 to 20 and 25 are doubled, for example "d12" gives 24. For any other
                ' number, such as "d21", tdOk is still set so the entry reaches the check below,
                ' and DoubleOver forces it to be marked Falsch.
                If dart61 < 21 Or dart61 = 25 Then
                    dart61 = dart61 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        ' A plain number is taken at face value as a single field. An empty box is neither numeric
        ' nor a parsed prefix, so it gets no mark and its dart stays 0.
        If IsNumeric(TextBox22.Text) Or tdOk = True Then
            If tdOk = False Then
                ' The box text is converted to Integer implicitly. IsNumeric has already passed,
                ' so "99999" converts and is then refused by wertpruefen.
                dart61 = TextBox22.Text
            End If
            ' A result of 0 from wertpruefen marks the dart as refused. The tests show this for 75
            ' and 99999.
            wertsub = wertpruefen(dart61)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox22.Text = TextBox22.Text & " Falsch"
                wertok = 0
            End If
        Else
            ' Text that is neither a number nor a known form, such as "x", becomes "x ERR". An
            ' empty box is left as it is.
            If TextBox22.Text <> "" And tdOk = False Then
                TextBox22.Text = TextBox22.Text & " ERR"
                wertok = 0
            End If
        End If

        ' The second box goes through the same parsing and marking rules as the first, into
        ' dart62.
        tdTest = TextBox23.Text
        tdOk = False
        DoubleOver = False

        If TextBox23.Text = "b" Or TextBox23.Text = "B" Then
            dart62 = 25
            tdOk = True
        End If
        If TextBox23.Text = "BE" Or TextBox23.Text = "be" Or TextBox23.Text = "Be" Or TextBox23.Text = "bE" Then
            dart62 = 50
            tdOk = True
        End If
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox23.Text, 2)) Then
                dart62 = CInt(Mid(TextBox23.Text, 2))
                dart62 = dart62 * 3
                tdOk = True
            End If
        End If
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox23.Text, 2)) Then
                dart62 = CInt(Mid(TextBox23.Text, 2))
                If dart62 < 21 Or dart62 = 25 Then
                    dart62 = dart62 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        If IsNumeric(TextBox23.Text) Or tdOk = True Then
            If tdOk = False Then
                dart62 = TextBox23.Text
            End If
            wertsub = wertpruefen(dart62)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox23.Text = TextBox23.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox23.Text <> "" And tdOk = False Then
                TextBox23.Text = TextBox23.Text & " ERR"
                wertok = 0
            End If
        End If

        ' The third box follows the same rules, into dart63.
        tdTest = TextBox24.Text
        tdOk = False
        DoubleOver = False

        If TextBox24.Text = "b" Or TextBox24.Text = "B" Then
            dart63 = 25
            tdOk = True
        End If
        If TextBox24.Text = "BE" Or TextBox24.Text = "be" Or TextBox24.Text = "Be" Or TextBox24.Text = "bE" Then
            dart63 = 50
            tdOk = True
        End If
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox24.Text, 2)) Then
                dart63 = CInt(Mid(TextBox24.Text, 2))
                dart63 = dart63 * 3
                tdOk = True
            End If
        End If
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox24.Text, 2)) Then
                dart63 = CInt(Mid(TextBox24.Text, 2))
                If dart63 < 21 Or dart63 = 25 Then
                    dart63 = dart63 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        If IsNumeric(TextBox24.Text) Or tdOk = True Then
            If tdOk = False Then
                dart63 = TextBox24.Text
            End If
            wertsub = wertpruefen(dart63)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox24.Text = TextBox24.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox24.Text <> "" And tdOk = False Then
                TextBox24.Text = TextBox24.Text & " ERR"
                wertok = 0
            End If
        End If

        If wertok = 1 Then
            ' WuerfeS6 counts the darts stored for player 6, so each accepted turn fills the next
            ' three slots. A turn that busts is stored too, before the finish checks below, and it
            ' still advances the count.
            Wurfspeicher(6, WuerfeS6 + 1) = dart61
            Wurfspeicher(6, WuerfeS6 + 2) = dart62
            Wurfspeicher(6, WuerfeS6 + 3) = dart63
            WuerfeS6 += 3

            ' Label6.Text is converted to a number implicitly, so this tests whether the turn
            ' lands exactly on 0.
            If Label6.Text - dart61 - dart62 - dart63 = 0 Then
                ' With doubleout 2 only a double finishes. With doubleout 3 a triple or a double
                ' does. Only the dart's value is checked, not how it was typed, which is why in
                ' master out a plain "21" as the last dart finishes.
                If dart61 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart61)
                End If
                If dart61 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart61)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart61)
                    End If
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart61 <> 0 And doubleout > 1 And dart61 < 21 And IsNumeric(TextBox22.Text) Then wertok = 0
                ' Each non-zero dart's check overwrites wertok, so the last non-zero dart decides.
                ' From a rest of 20, "10" then "d5" finishes: the plain 10 sets wertok to 0, but
                ' the check on d5, worth 10, overwrites it.
                If dart62 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart62)
                End If
                If dart62 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart62)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart62)
                    End If
                End If
                If dart62 <> 0 And doubleout > 1 And dart62 < 21 And IsNumeric(TextBox23.Text) Then wertok = 0
                If dart63 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart63)
                End If
                If dart63 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart63)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart63)
                    End If
                End If
                If dart63 <> 0 And doubleout > 1 And dart63 < 21 And IsNumeric(TextBox24.Text) Then wertok = 0

                ' On a valid finish the rest drops to 0. The finisher's first box then shows the
                ' place text in place of the darts.
                If wertok = 1 Then
                    Label6.Text = Label6.Text - dart61 - dart62 - dart63
                    ' Empty boxes after the finishing dart are taken off the dart count. Finishing
                    ' with "d10" alone on the fourth turn leaves 9 + 3 - 2 = 10 darts.
                    If TextBox24.Text = "" Then
                        WuerfeS6 -= 1
                    End If
                    If TextBox23.Text = "" Then
                        WuerfeS6 -= 1
                    End If
                    wavabspielen(dart61 + dart62 + dart63)
                    ' Platz counts finishers across all players. The tests show the first finisher
                    ' gets "Winner" and the next one "Zweiter".
                    Platz += 1
                    TextBox22.Text = Platztext(Platz)
                    TextBox23.Text = ""
                    TextBox24.Text = ""
                    wertok = 0
                Else
                    ' Reaching exactly 0 on a dart that may not finish is a bust. The rest in
                    ' Label6 stays as it was.
                    TextBox22.Text = "überworfen"
                    TextBox23.Text = ""
                    TextBox24.Text = ""
                    wertok = 0
                End If

            Else

                ' And binds tighter than Or, so the turn is kept if the rest is at least
                ' doubleout, or, in master out, at least 2. For example, with double out a rest of
                ' 141 - 60 - 60 - 20 = 1 is refused.
                If Label6.Text - dart61 - dart62 - dart63 >= doubleout Or doubleout = 3 And Label6.Text - dart61 - dart62 - dart63 >= 2 Then
                    wavabspielen(dart61 + dart62 + dart63)
                    Label6.Text = Label6.Text - dart61 - dart62 - dart63
                    TextBox22.Text = ""
                    TextBox23.Text = ""
                    TextBox24.Text = ""
                    wertok = 0
                Else
                    ' A rest below doubleout or below 0 is a bust. In master out a rest of 2 never
                    ' gets here, because the condition above already accepted it.
                    If Label6.Text - dart61 - dart62 - dart63 < doubleout And Label6.Text - dart61 - dart62 - dart63 <> 0 Then
                        TextBox22.Text = "überworfen"
                        TextBox23.Text = ""
                        TextBox24.Text = ""
                        wertok = 0
                    End If
                End If

            End If
            ' The finish suggestion shown in Label13 belonged to the old rest, so it is cleared
            ' after every accepted turn.
            Label13.Text = ""

            ' Once player 6 reaches 0, Dreida runs. The tests show it fills the 3DA label for
            ' player 6 (Label12), for example 501 * 3 / 9 darts = 167.
            If Label6.Text = 0 Then
                Dreida()
            End If

            If startwert = 501 Then
                If WuerfeS6 = 3 Then
                    ' After the first turn of 501, the hint in Label20 shows when the rest is
                    ' under 351, or under 361 in master out. As before, And binds tighter than Or.
                    If Label6.Text < 351 Or Label6.Text < 361 And doubleout = 3 Then
                        Label20.Visible = True
                    End If
                End If
                If WuerfeS6 = 6 Then
                    ' After six darts this block can only hide the hint, never show it, so it
                    ' stays visible only if the first turn showed it. It is hidden for the rests
                    ' listed below, which depend on the out mode, and for any rest at or above the
                    ' limit.
                    If Label6.Text < 171 Or Label6.Text < 181 And doubleout = 3 Then
                        If doubleout = 2 Then
                            Select Case Label6.Text
                                Case 169
                                    Label20.Visible = False
                                Case 168
                                    Label20.Visible = False
                                Case 166
                                    Label20.Visible = False
                                Case 165
                                    Label20.Visible = False
                                Case 163
                                    Label20.Visible = False
                                Case 162
                                    Label20.Visible = False
                                Case 159
                                    Label20.Visible = False
                            End Select
                        End If
                        If doubleout = 3 Then
                            Select Case Label6.Text
                                Case 179
                                    Label20.Visible = False
                                Case 178
                                    Label20.Visible = False
                                Case 176
                                    Label20.Visible = False
                                Case 175
                                    Label20.Visible = False
                                Case 173
                                    Label20.Visible = False
                                Case 172
                                    Label20.Visible = False
                                Case 169
                                    Label20.Visible = False
                                Case 166
                                    Label20.Visible = False
                                Case 163
                                    Label20.Visible = False
                            End Select
                        End If
                    Else
                        Label20.Visible = False
                    End If
                End If

                ' After nine darts the hint stays only if the player has finished.
                If WuerfeS6 = 9 AndAlso Label6.Text <> 0 Then
                    Label20.Visible = False
                End If
            End If

            If startwert = 301 Then
                If WuerfeS6 = 3 Then
                    ' In 301 the check comes after the first turn and uses the same limits and
                    ' listed rests as the 501 check after six darts. Here it both shows and hides
                    ' the hint.
                    If Label6.Text < 171 Or Label6.Text < 181 And doubleout = 3 Then
                        Label20.Visible = True
                        If doubleout = 2 Then
                            Select Case Label6.Text
                                Case 169
                                    Label20.Visible = False
                                Case 168
                                    Label20.Visible = False
                                Case 166
                                    Label20.Visible = False
                                Case 165
                                    Label20.Visible = False
                                Case 163
                                    Label20.Visible = False
                                Case 162
                                    Label20.Visible = False
                                Case 159
                                    Label20.Visible = False
                            End Select
                        End If
                        If doubleout = 3 Then
                            Select Case Label6.Text
                                Case 179
                                    Label20.Visible = False
                                Case 178
                                    Label20.Visible = False
                                Case 176
                                    Label20.Visible = False
                                Case 175
                                    Label20.Visible = False
                                Case 173
                                    Label20.Visible = False
                                Case 172
                                    Label20.Visible = False
                                Case 169
                                    Label20.Visible = False
                                Case 166
                                    Label20.Visible = False
                                Case 163
                                    Label20.Visible = False
                            End Select
                        End If
                    Else
                        Label20.Visible = False
                    End If
                End If

                ' In 301 the hint survives six darts only on a finish.
                If WuerfeS6 = 6 AndAlso Label6.Text <> 0 Then
                    Label20.Visible = False
                End If
            End If
        End If

        ' The reset runs even when the turn was refused, so no value carries over to the next
        ' click.
        dart61 = 0
        dart62 = 0
        dart63 = 0
    End Sub

End Class

' Handles the third player's score entry in a darts game. Button3 reads up to three dart entries
' from TextBox13–15, turns each into a points value and passes it to wertpruefen. If every entry
' passes, the darts are appended to row 3 of Wurfspeicher and WuerfeS3 advances. The remainder
' shown in Label3 is then reduced, unless the throw overshoots or breaks the finish rule set by
' doubleout; in that case the first box shows "überworfen". The shared flags wertok, tdOk and
' DoubleOver carry each box's parse result into the scoring step, and Label17's visibility is
' finally updated from startwert, the dart count and the remainder.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Points of the three darts of this entry; they are zeroed at the end of every click, so an
    ''' empty box counts as 0 on the next click.
    ''' </summary>
    Dim dart31 As Integer, dart32 As Integer, dart33 As Integer
    ''' <summary>
    ''' Count of darts stored for this player in row 3 of Wurfspeicher, also used as the write
    ''' offset there and for the Label17 checks.
    ''' </summary>
    Dim WuerfeS3 As Short

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' wertok starts at 1 and any rejected box sets it to 0, which blocks the whole throw from
        ' being stored or scored.
        wertok = 1 : spielstart = 1
        '1 erste Spalte

        tdTest = TextBox13.Text : tdOk = False : DoubleOver = False

        ' A box is parsed by prefix: "b" gives 25, any case of "be" gives 50, "t" triples and "d"
        ' doubles the number after the letter, e.g. "t20" becomes 20*3 = 60.
        If TextBox13.Text = "b" Or TextBox13.Text = "B" Then
            dart31 = 25 : tdOk = True
        End If

        If TextBox13.Text = "BE" Or TextBox13.Text = "be" Or TextBox13.Text = "Be" Or TextBox13.Text = "bE" Then dart31 = 50 : tdOk = True

        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            ' A lone "t" leaves Mid(...,2) empty, so IsNumeric fails, tdOk stays False and the box
            ' ends up marked " ERR".
            If IsNumeric(Mid(TextBox13.Text, 2)) Then
                dart31 = CInt(Mid(TextBox13.Text, 2))
                dart31 = dart31 * 3 : tdOk = True
            End If
        End If

        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox13.Text, 2)) Then
                dart31 = CInt(Mid(TextBox13.Text, 2))


                ' Only 1–20 and 25 can be doubled: "d25" gives 50, while "d21" sets DoubleOver, so
                ' the box is later marked " Falsch" even though tdOk is True.
                If dart31 < 21 Or dart31 = 25 Then
                    dart31 = dart31 * 2 : tdOk = True
                Else : tdOk = True : DoubleOver = True

                End If

            End If
        End If

        ' A box with no letter prefix must be purely numeric; a non-empty unparsable entry gets "
        ' ERR", while an empty box is ignored and keeps its dart value at 0.
        If IsNumeric(TextBox13.Text) Or tdOk Then

            ' A plain number is converted implicitly from the text, so "19" becomes 19 single
            ' points.
            If tdOk = False Then dart31 = TextBox13.Text

            wertsub = wertpruefen(dart31)

            ' A result of 0 from wertpruefen marks the value as not allowed and cancels the whole
            ' throw.
            If wertsub = 0 Or DoubleOver = True Then
                TextBox13.Text = TextBox13.Text & " Falsch" : wertok = 0
            End If
        Else
            If TextBox13.Text <> "" And tdOk = False Then
                TextBox13.Text = TextBox13.Text & " ERR" : wertok = 0
            End If
        End If

        ''''''''''''''2 zweite Spalte

        tdTest = TextBox14.Text : tdOk = False : DoubleOver = False

        ' The second box is parsed and checked exactly like the first, writing into dart32.
        If TextBox14.Text = "b" Or TextBox14.Text = "B" Then
            dart32 = 25 : tdOk = True
        End If

        If TextBox14.Text = "BE" Or TextBox14.Text = "be" Or TextBox14.Text = "Be" Or TextBox14.Text = "bE" Then dart32 = 50 : tdOk = True

        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox14.Text, 2)) Then
                dart32 = CInt(Mid(TextBox14.Text, 2))
                dart32 = dart32 * 3 : tdOk = True
            End If
        End If

        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox14.Text, 2)) Then
                dart32 = CInt(Mid(TextBox14.Text, 2))


                If dart32 < 21 Or dart32 = 25 Then
                    dart32 = dart32 * 2 : tdOk = True
                Else : tdOk = True : DoubleOver = True

                End If

            End If
        End If


        If IsNumeric(TextBox14.Text) Or tdOk Then

            If tdOk = False Then dart32 = TextBox14.Text

            wertsub = wertpruefen(dart32)

            If wertsub = 0 Or DoubleOver = True Then
                TextBox14.Text = TextBox14.Text & " Falsch" : wertok = 0
            End If
        Else
            If TextBox14.Text <> "" And tdOk = False Then
                TextBox14.Text = TextBox14.Text & " ERR" : wertok = 0
            End If
        End If

        '''''''''''''''''''''''''''3 dritte Spalte

        tdTest = TextBox15.Text : tdOk = False : DoubleOver = False

        ' The third box follows the same rules again, writing into dart33.
        If TextBox15.Text = "b" Or TextBox15.Text = "B" Then
            dart33 = 25 : tdOk = True
        End If

        If TextBox15.Text = "BE" Or TextBox15.Text = "be" Or TextBox15.Text = "Be" Or TextBox15.Text = "bE" Then dart33 = 50 : tdOk = True

        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox15.Text, 2)) Then
                dart33 = CInt(Mid(TextBox15.Text, 2))
                dart33 = dart33 * 3 : tdOk = True
            End If
        End If

        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox15.Text, 2)) Then
                dart33 = CInt(Mid(TextBox15.Text, 2))


                If dart33 < 21 Or dart33 = 25 Then
                    dart33 = dart33 * 2 : tdOk = True
                Else : tdOk = True : DoubleOver = True

                End If

            End If
        End If

        If IsNumeric(TextBox15.Text) Or tdOk Then

            If tdOk = False Then dart33 = TextBox15.Text

            wertsub = wertpruefen(dart33)

            If wertsub = 0 Or DoubleOver = True Then
                TextBox15.Text = TextBox15.Text & " Falsch" : wertok = 0
            End If
        Else
            If TextBox15.Text <> "" And tdOk = False Then
                TextBox15.Text = TextBox15.Text & " ERR" : wertok = 0
            End If
        End If


        ''''''''''''''''''''''''''''''''''''''

        If (wertok = 1) Then


            ' The darts are recorded before the bust and finish checks, so busted and finishing
            ' throws are also stored.
            Wurfspeicher(3, WuerfeS3 + 1) = dart31
            Wurfspeicher(3, WuerfeS3 + 2) = dart32
            Wurfspeicher(3, WuerfeS3 + 3) = dart33
            WuerfeS3 = WuerfeS3 + 3

            ' A remainder of exactly zero is a finish attempt, and each non-zero dart is then
            ' checked against the out rule in doubleout.
            If Label3.Text - dart31 - dart32 - dart33 = 0 Then
                'douboutcontrol

                If dart31 <> 0 And doubleout = 2 Then
                    ' With doubleout 2, wertok takes wertdoublepruefen's result, so that result
                    ' must be 1 for the finish to count.
                    wertok = wertdoublepruefen(dart31)
                End If
                If dart31 <> 0 And doubleout = 3 Then
                    ' With doubleout 3, a triple is tried first and a double is accepted as the
                    ' fallback.
                    wertok = werttriplepruefen(dart31)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart31)
                    End If
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart31 <> 0 And doubleout > 1 And dart31 < 21 And IsNumeric(TextBox13.Text) Then wertok = 0

                If dart32 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart32)
                End If
                If dart32 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart32)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart32)
                    End If
                End If
                ' Testing IsNumeric on the raw text separates a typed "20", which is rejected
                ' here, from "d10", which also yields 20 but passed through the double check.
                If dart32 <> 0 And doubleout > 1 And dart32 < 21 And IsNumeric(TextBox14.Text) Then wertok = 0

                If dart33 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart33)
                End If
                If dart33 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart33)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart33)
                    End If
                End If
                If dart33 <> 0 And doubleout > 1 And dart33 < 21 And IsNumeric(TextBox15.Text) Then wertok = 0


                ' On a valid finish, the remainder goes to 0, the counter drops by one for each
                ' empty later box, and the first box shows the placing text for the incremented
                ' Platz.
                If wertok = 1 Then
                    Label3.Text = Label3.Text - dart31 - dart32 - dart33
                    If TextBox15.Text = "" Then WuerfeS3 = WuerfeS3 - 1
                    If TextBox14.Text = "" Then WuerfeS3 = WuerfeS3 - 1
                    wavabspielen(dart31 + dart32 + dart33)
                    Platz = Platz + 1
                    TextBox13.Text = Platztext(Platz)
                    TextBox14.Text = "" : TextBox15.Text = ""
                    wertok = 0
                Else : TextBox13.Text = "überworfen" : TextBox14.Text = "" : TextBox15.Text = ""
                    wertok = 0
                End If


            Else
                ' Example with doubleout 2 and 40 remaining: darts totalling 38 leave 2, which is
                ' accepted. Darts totalling 39 leave 1, which is a bust below. With doubleout 3, a
                ' remainder of 2 fails the first test but is let through by the second.
                If (Label3.Text - dart31 - dart32 - dart33 >= doubleout) Or (doubleout = 3 And Label3.Text - dart31 - dart32 - dart33 >= 2) Then
                    wavabspielen(dart31 + dart32 + dart33)
                    Label3.Text = Label3.Text - dart31 - dart32 - dart33
                    TextBox13.Text = "" : TextBox14.Text = "" : TextBox15.Text = "" : wertok = 0
                Else : If (Label3.Text - dart31 - dart32 - dart33 < doubleout) And Label3.Text - dart31 - dart32 - dart33 <> 0 Then
                        TextBox13.Text = "überworfen" : TextBox14.Text = "" : TextBox15.Text = "" : wertok = 0
                    End If
                End If
            End If

            Label13.Text = ""

            ' Dreida runs whenever this player's remainder has reached zero, whether by a finish
            ' or otherwise.
            If Label3.Text = 0 Then
                Dreida()
            End If

            If startwert = 501 Then
                ' The counter is compared for exact values, so these checks fire only when
                ' WuerfeS3 is exactly 3, 6 or 9.
                If WuerfeS3 = 3 Then
                    ' After the first three darts of 501, Label17 is shown when the remainder is
                    ' under 351, or under 361 when doubleout is 3.
                    If Label3.Text < 351 Or (Label3.Text < 361 And doubleout = 3) Then
                        Label17.Visible = True
                    End If

                End If
                If WuerfeS3 = 6 Then
                    ' After six darts, a remainder at or above the threshold hides Label17. Below
                    ' it, the listed remainders hide it and any other value leaves its visibility
                    ' unchanged.
                    If Label3.Text < 171 Or (Label3.Text < 181 And doubleout = 3) Then

                        If doubleout = 2 Then
                            Select Case Label3.Text
                                Case 169
                                    Label17.Visible = False
                                Case 168
                                    Label17.Visible = False
                                Case 166
                                    Label17.Visible = False
                                Case 165
                                    Label17.Visible = False
                                Case 163
                                    Label17.Visible = False
                                Case 162
                                    Label17.Visible = False
                                Case 159
                                    Label17.Visible = False
                            End Select
                        End If

                        If doubleout = 3 Then
                            Select Case Label3.Text
                                Case 179
                                    Label17.Visible = False
                                Case 178
                                    Label17.Visible = False
                                Case 176
                                    Label17.Visible = False
                                Case 175
                                    Label17.Visible = False
                                Case 173
                                    Label17.Visible = False
                                Case 172
                                    Label17.Visible = False
                                Case 169
                                    Label17.Visible = False
                                Case 166
                                    Label17.Visible = False
                                Case 163
                                    Label17.Visible = False
                            End Select
                        End If
                    Else
                        Label17.Visible = False
                    End If
                End If
                ' After nine darts, Label17 stays visible only if the remainder is zero.
                If WuerfeS3 = 9 Then
                    If Label3.Text <> 0 Then
                        Label17.Visible = False
                    End If
                End If
            End If


            If startwert = 301 Then
                If WuerfeS3 = 3 Then

                    ' In 301 the same threshold-and-list test already applies after three darts,
                    ' and Label17 is first set visible before the listed remainders hide it again.
                    If Label3.Text < 171 Or (Label3.Text < 181 And doubleout = 3) Then
                        Label17.Visible = True

                        If doubleout = 2 Then
                            Select Case Label3.Text
                                Case 169
                                    Label17.Visible = False
                                Case 168
                                    Label17.Visible = False
                                Case 166
                                    Label17.Visible = False
                                Case 165
                                    Label17.Visible = False
                                Case 163
                                    Label17.Visible = False
                                Case 162
                                    Label17.Visible = False
                                Case 159
                                    Label17.Visible = False
                            End Select
                        End If

                        If doubleout = 3 Then
                            Select Case Label3.Text
                                Case 179
                                    Label17.Visible = False
                                Case 178
                                    Label17.Visible = False
                                Case 176
                                    Label17.Visible = False
                                Case 175
                                    Label17.Visible = False
                                Case 173
                                    Label17.Visible = False
                                Case 172
                                    Label17.Visible = False
                                Case 169
                                    Label17.Visible = False
                                Case 166
                                    Label17.Visible = False
                                Case 163
                                    Label17.Visible = False
                            End Select
                        End If
                    Else
                        Label17.Visible = False
                    End If
                End If
                ' After six darts of 301, Label17 stays visible only for a remainder of zero.
                If WuerfeS3 = 6 Then
                    If Label3.Text <> 0 Then
                        Label17.Visible = False
                    End If
                End If
            End If
        End If

        ' Clearing the darts ensures an empty box contributes 0 on the next click, since empty
        ' boxes never assign their dart variable.
        dart31 = 0 : dart32 = 0 : dart33 = 0

    End Sub

End Class

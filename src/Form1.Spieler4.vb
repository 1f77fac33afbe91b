' Scores one three-dart turn for the fourth player: the Button4 click reads the entries in
' TextBox16 to TextBox18, converts each to points and either deducts the sum from the remaining
' score shown in Label4 or rejects the turn. Each entry is checked by wertpruefen, and a turn that
' reaches exactly zero is also checked by wertdoublepruefen or werttriplepruefen depending on
' doubleout. Whenever all three entries pass those checks, the darts are appended to row 4 of
' Wurfspeicher at the position kept in WuerfeS4, and this happens even on a bust. The shared flags
' wertok, tdOk and DoubleOver are set again for each entry. dart41 to dart43 are zeroed at the
' end, and Label18's visibility is then recalculated from startwert, the dart count and the rest.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Point values of the current turn's three darts; an empty box leaves its value untouched, so
    ''' it stays at the zero written at the end of the previous click.
    ''' </summary>
    Dim dart41 As Integer
    Dim dart42 As Integer
    Dim dart43 As Integer
    ''' <summary>
    ''' Count of darts recorded for this player, used both as the write offset into Wurfspeicher(4,
    ''' …) and as the turn marker (3, 6, 9) for the Label18 checks.
    ''' </summary>
    Dim WuerfeS4 As Short

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label

    ''' <summary>
    ''' The three entries are parsed by identical blocks; wertok starts at 1 and any rejected entry
    ''' drops it to 0, which blocks the whole turn from being scored.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        wertok = 1
        spielstart = 1
        tdTest = TextBox16.Text
        tdOk = False
        DoubleOver = False
        ' Parsing accepts "b" for 25, any case of "be" for 50, "t<n>" for n*3, "d<n>" for n*2 and
        ' a plain number as is. For example "t19" gives 57 and "d16" gives 32.
        If TextBox16.Text = "b" Or TextBox16.Text = "B" Then dart41 = 25 : tdOk = True
        If TextBox16.Text = "BE" Or TextBox16.Text = "be" Or TextBox16.Text = "Be" Or TextBox16.Text = "bE" Then dart41 = 50 : tdOk = True
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox16.Text, 2)) Then dart41 = CInt(Mid(TextBox16.Text, 2)) : dart41 = dart41 * 3 : tdOk = True
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox16.Text, 2)) Then
            dart41 = CInt(Mid(TextBox16.Text, 2))
            ' A double of more than 20 other than 25 is still marked as parsed, so it reaches the
            ' error branch below as " Falsch" instead of " ERR".
            If dart41 < 21 Or dart41 = 25 Then dart41 = dart41 * 2 : tdOk = True Else tdOk = True : DoubleOver = True
        End If
        ' Entries that are neither numeric nor parsed are marked " ERR"; an empty box matches
        ' neither branch and counts as a skipped dart.
        If IsNumeric(TextBox16.Text) Or tdOk = True Then
            ' Assigning the text directly relies on implicit string-to-Integer conversion.
            If tdOk = False Then dart41 = TextBox16.Text
            wertsub = wertpruefen(dart41)
            ' A zero from wertpruefen or an out-of-range double rejects the entry and appends a
            ' marker to the text box, so the player can see which dart was refused.
            If wertsub = 0 Or DoubleOver = True Then TextBox16.Text = TextBox16.Text & " Falsch" : wertok = 0
        ElseIf TextBox16.Text <> "" And tdOk = False Then
            TextBox16.Text = TextBox16.Text & " ERR" : wertok = 0
        End If

        ' Same parsing as for the first dart, writing into dart42.
        tdTest = TextBox17.Text
        tdOk = False
        DoubleOver = False
        If TextBox17.Text = "b" Or TextBox17.Text = "B" Then dart42 = 25 : tdOk = True
        If TextBox17.Text = "BE" Or TextBox17.Text = "be" Or TextBox17.Text = "Be" Or TextBox17.Text = "bE" Then dart42 = 50 : tdOk = True
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox17.Text, 2)) Then dart42 = CInt(Mid(TextBox17.Text, 2)) : dart42 = dart42 * 3 : tdOk = True
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox17.Text, 2)) Then
            dart42 = CInt(Mid(TextBox17.Text, 2))
            If dart42 < 21 Or dart42 = 25 Then dart42 = dart42 * 2 : tdOk = True Else tdOk = True : DoubleOver = True
        End If
        If IsNumeric(TextBox17.Text) Or tdOk = True Then
            If tdOk = False Then dart42 = TextBox17.Text
            wertsub = wertpruefen(dart42)
            If wertsub = 0 Or DoubleOver = True Then TextBox17.Text = TextBox17.Text & " Falsch" : wertok = 0
        ElseIf TextBox17.Text <> "" And tdOk = False Then
            TextBox17.Text = TextBox17.Text & " ERR" : wertok = 0
        End If

        ' Same parsing as for the first dart, writing into dart43.
        tdTest = TextBox18.Text
        tdOk = False
        DoubleOver = False
        If TextBox18.Text = "b" Or TextBox18.Text = "B" Then dart43 = 25 : tdOk = True
        If TextBox18.Text = "BE" Or TextBox18.Text = "be" Or TextBox18.Text = "Be" Or TextBox18.Text = "bE" Then dart43 = 50 : tdOk = True
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox18.Text, 2)) Then dart43 = CInt(Mid(TextBox18.Text, 2)) : dart43 = dart43 * 3 : tdOk = True
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox18.Text, 2)) Then
            dart43 = CInt(Mid(TextBox18.Text, 2))
            If dart43 < 21 Or dart43 = 25 Then dart43 = dart43 * 2 : tdOk = True Else tdOk = True : DoubleOver = True
        End If
        If IsNumeric(TextBox18.Text) Or tdOk = True Then
            If tdOk = False Then dart43 = TextBox18.Text
            wertsub = wertpruefen(dart43)
            If wertsub = 0 Or DoubleOver = True Then TextBox18.Text = TextBox18.Text & " Falsch" : wertok = 0
        ElseIf TextBox18.Text <> "" And tdOk = False Then
            TextBox18.Text = TextBox18.Text & " ERR" : wertok = 0
        End If
        ' Darts are stored before the bust and checkout tests, so a bust turn still advances
        ' WuerfeS4 by 3.
        If wertok = 1 Then
            Wurfspeicher(4, WuerfeS4 + 1) = dart41
            Wurfspeicher(4, WuerfeS4 + 2) = dart42
            Wurfspeicher(4, WuerfeS4 + 3) = dart43
            WuerfeS4 = WuerfeS4 + 3
            ' Label4.Text is converted implicitly to a number for the arithmetic; an exact zero
            ' means the player is trying to finish.
            If Label4.Text - dart41 - dart42 - dart43 = 0 Then

                ' Each nonzero dart rewrites wertok with its own check, so the finishing verdict
                ' is the one left by the last nonzero dart's checks. With doubleout 3, a triple or
                ' a double is accepted.
                If dart41 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart41)
                End If
                If dart41 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart41)
                    If wertok = 0 Then wertok = wertdoublepruefen(dart41)
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart41 <> 0 And doubleout > 1 And dart41 < 21 And IsNumeric(TextBox16.Text) Then wertok = 0

                ' Checks the second dart the same way; for example, with doubleout 2 and a finish
                ' of 20 followed by "d20", this sets wertok from the double check on 40.
                If dart42 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart42)
                End If
                If dart42 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart42)
                    If wertok = 0 Then wertok = wertdoublepruefen(dart42)
                End If
                If dart42 <> 0 And doubleout > 1 And dart42 < 21 And IsNumeric(TextBox17.Text) Then wertok = 0

                ' Same check for the third dart; a plain single here, such as "8" finishing 8,
                ' makes the following test set wertok to 0.
                If dart43 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart43)
                End If
                If dart43 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart43)
                    If wertok = 0 Then wertok = wertdoublepruefen(dart43)
                End If
                If dart43 <> 0 And doubleout > 1 And dart43 < 21 And IsNumeric(TextBox18.Text) Then wertok = 0

                ' On a valid finish the score becomes 0. Empty boxes reduce WuerfeS4 so that only
                ' the darts actually thrown are counted; for example, a finish with the first dart
                ' alone subtracts 2.
                If wertok = 1 Then


                    Label4.Text = Label4.Text - dart41 - dart42 - dart43
                    If TextBox18.Text = "" Then WuerfeS4 = WuerfeS4 - 1
                    If TextBox17.Text = "" Then WuerfeS4 = WuerfeS4 - 1
                    wavabspielen(dart41 + dart42 + dart43)
                    ' Platz counts finished players, and its new value selects the text shown in
                    ' the first box via Platztext.
                    Platz = Platz + 1
                    TextBox16.Text = Platztext(Platz)
                    TextBox17.Text = ""
                    TextBox18.Text = ""
                    wertok = 0
                Else
                    ' A zero rest that fails the out rule leaves Label4 unchanged and clears the
                    ' turn as a bust.
                    TextBox16.Text = "überworfen"
                    TextBox17.Text = ""
                    TextBox18.Text = ""
                    wertok = 0
                End If

            ElseIf Label4.Text - dart41 - dart42 - dart43 >= doubleout Or (doubleout = 3 And Label4.Text - dart41 - dart42 - dart43 >= 2) Then

                ' Normal scoring applies when the rest stays reachable: at least doubleout, or at
                ' least 2 for doubleout 3. For example, 40 minus 20 and 19 leaves 1, which is
                ' below 2 and falls through to the bust branch.
                wavabspielen(dart41 + dart42 + dart43)
                Label4.Text = Label4.Text - dart41 - dart42 - dart43
                TextBox16.Text = ""
                TextBox17.Text = ""
                TextBox18.Text = ""
                wertok = 0
            ElseIf Label4.Text - dart41 - dart42 - dart43 < doubleout And Label4.Text - dart41 - dart42 - dart43 <> 0 Then
                TextBox16.Text = "überworfen"
                TextBox17.Text = ""
                TextBox18.Text = ""
                wertok = 0
            End If
            Label13.Text = ""

            ' Dreida runs whenever the score has just reached zero.
            If Label4.Text = 0 Then Dreida()

            ' In a 501 game Label18 is first shown after three darts if the rest is under 351, or
            ' under 361 with doubleout 3. For example, a first turn of 180 leaves 321, so it is
            ' shown.
            If startwert = 501 Then
                If WuerfeS4 = 3 AndAlso (Label4.Text < 351 Or (Label4.Text < 361 And doubleout = 3)) Then
                    Label18.Visible = True
                End If
                ' After six darts the label is hidden when the rest is too high or is one of the
                ' listed remainders. Any other rest leaves it as it was; for example, 501 minus
                ' 180 twice leaves 141, which keeps it visible.
                If WuerfeS4 = 6 Then

                    If Label4.Text < 171 Or (Label4.Text < 181 And doubleout = 3) Then
                        If doubleout = 2 Then
                            Select Case Label4.Text
                                Case 169
                                    Label18.Visible = False
                                Case 168
                                    Label18.Visible = False
                                Case 166
                                    Label18.Visible = False
                                Case 165
                                    Label18.Visible = False
                                Case 163
                                    Label18.Visible = False
                                Case 162
                                    Label18.Visible = False
                                Case 159
                                    Label18.Visible = False
                            End Select
                        End If
                        ' With doubleout 3 the upper limit is 180, and this list of remainders
                        ' that hide the label is longer.
                        If doubleout = 3 Then
                            Select Case Label4.Text
                                Case 179
                                    Label18.Visible = False
                                Case 178
                                    Label18.Visible = False
                                Case 176
                                    Label18.Visible = False
                                Case 175
                                    Label18.Visible = False
                                Case 173
                                    Label18.Visible = False
                                Case 172
                                    Label18.Visible = False
                                Case 169
                                    Label18.Visible = False
                                Case 166
                                    Label18.Visible = False
                                Case 163
                                    Label18.Visible = False
                            End Select
                        End If

                    Else
                        Label18.Visible = False
                    End If
                End If

                ' After nine darts the label stays only if the score reached zero. A finish that
                ' used fewer darts lowers WuerfeS4 below 9, so this test is skipped.
                If WuerfeS4 = 9 Then
                    If Label4.Text <> 0 Then
                        Label18.Visible = False
                    End If
                End If
            End If

            ' In a 301 game the same remainder tests run one turn earlier: the label is set after
            ' three darts and must reach zero by six.
            If startwert = 301 Then
                If WuerfeS4 = 3 Then
                    If Label4.Text < 171 Or (Label4.Text < 181 And doubleout = 3) Then
                        Label18.Visible = True
                        If doubleout = 2 Then
                            Select Case Label4.Text
                                Case 169
                                    Label18.Visible = False
                                Case 168
                                    Label18.Visible = False
                                Case 166
                                    Label18.Visible = False
                                Case 165
                                    Label18.Visible = False
                                Case 163
                                    Label18.Visible = False
                                Case 162
                                    Label18.Visible = False
                                Case 159
                                    Label18.Visible = False
                            End Select
                        End If
                        If doubleout = 3 Then
                            Select Case Label4.Text
                                Case 179
                                    Label18.Visible = False
                                Case 178
                                    Label18.Visible = False
                                Case 176
                                    Label18.Visible = False
                                Case 175
                                    Label18.Visible = False
                                Case 173
                                    Label18.Visible = False
                                Case 172
                                    Label18.Visible = False
                                Case 169
                                    Label18.Visible = False
                                Case 166
                                    Label18.Visible = False
                                Case 163
                                    Label18.Visible = False
                            End Select
                        End If
                    Else
                        Label18.Visible = False
                    End If
                End If
                ' After six darts any nonzero rest hides the label.
                If WuerfeS4 = 6 Then
                    If Label4.Text <> 0 Then
                        Label18.Visible = False
                    End If
                End If
            End If
        End If
        ' Resetting here makes an empty box count as 0 on the next click, because the parser never
        ' writes a dart whose box is empty.
        dart41 = 0
        dart42 = 0
        dart43 = 0
    End Sub

End Class

' Scores one visit of three darts for player five and then subtracts it from the remaining score
' shown in Label5, finishes the player, or declares a bust. TextBox19, TextBox20 and TextBox21 are
' parsed in turn into dart51 to dart53, and each value is validated through wertpruefen. The
' form-level flags wertok, tdOk and DoubleOver carry validation results between these steps. Only
' a fully valid visit is logged in row 5 of Wurfspeicher at positions tracked by WuerfeS5. That
' dart count, the start value and the out rule in doubleout then decide whether Label19 is shown
' after three, six or nine darts.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Points of the first dart of the current visit; all three dart fields are set back to 0 when
    ''' the click handler ends, so a box left empty contributes 0.
    ''' </summary>
    Dim dart51 As Integer
    Dim dart52 As Integer
    Dim dart53 As Integer
    ''' <summary>
    ''' Darts recorded for player five, used as the column offset into row 5 of Wurfspeicher; it
    ''' grows by 3 per accepted visit, including busts, and drops by 1 for each empty box on the
    ''' finishing visit.
    ''' </summary>
    Dim WuerfeS5 As Short

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' wertok starts at 1 and any invalid entry drops it to 0, which skips the whole scoring
        ' block further down.
        wertok = 1
        spielstart = 1
        tdTest = TextBox19.Text
        tdOk = False
        DoubleOver = False

        ' Bull and bullseye are matched on the full text; the prefix checks below look only at the
        ' first character, so "b" and "be" never reach them.
        If TextBox19.Text = "b" Or TextBox19.Text = "B" Then
            dart51 = 25
            tdOk = True
        End If
        If TextBox19.Text = "BE" Or TextBox19.Text = "be" Or TextBox19.Text = "Be" Or TextBox19.Text = "bE" Then
            dart51 = 50
            tdOk = True
        End If
        ' A T prefix triples the rest, e.g. "t20" gives 60; a bare "t" fails IsNumeric, tdOk stays
        ' False and the entry ends up marked ERR.
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox19.Text, 2)) Then
                dart51 = CInt(Mid(TextBox19.Text, 2))
                dart51 = dart51 * 3
                tdOk = True
            End If
        End If
        ' A D prefix doubles numbers up to 20 and 25, e.g. "d16" gives 32 and "d25" gives 50; any
        ' other number such as "d21" keeps its plain value but sets DoubleOver, so the box is
        ' marked Falsch.
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox19.Text, 2)) Then
                dart51 = CInt(Mid(TextBox19.Text, 2))
                If dart51 < 21 Or dart51 = 25 Then
                    dart51 = dart51 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        ' Plain numbers are taken as they stand, then every recognised value goes through
        ' wertpruefen; a result of 0 or a flagged double marks the box and blocks the visit. An
        ' empty box fails IsNumeric and is skipped without a mark, leaving that dart at 0.
        If IsNumeric(TextBox19.Text) Or tdOk = True Then
            If tdOk = False Then
                dart51 = TextBox19.Text
            End If
            wertsub = wertpruefen(dart51)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox19.Text = TextBox19.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox19.Text <> "" And tdOk = False Then
                TextBox19.Text = TextBox19.Text & " ERR"
                wertok = 0
            End If
        End If


        ' Second dart, parsed by the same rules; tdOk and DoubleOver must be reset first, or the
        ' first dart's flags would carry over.
        tdTest = TextBox20.Text
        tdOk = False
        DoubleOver = False

        If TextBox20.Text = "b" Or TextBox20.Text = "B" Then
            dart52 = 25
            tdOk = True
        End If
        If TextBox20.Text = "BE" Or TextBox20.Text = "be" Or TextBox20.Text = "Be" Or TextBox20.Text = "bE" Then
            dart52 = 50
            tdOk = True
        End If
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox20.Text, 2)) Then
                dart52 = CInt(Mid(TextBox20.Text, 2))
                dart52 = dart52 * 3
                tdOk = True
            End If
        End If
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox20.Text, 2)) Then
                dart52 = CInt(Mid(TextBox20.Text, 2))
                If dart52 < 21 Or dart52 = 25 Then
                    dart52 = dart52 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        If IsNumeric(TextBox20.Text) Or tdOk = True Then
            If tdOk = False Then
                dart52 = TextBox20.Text
            End If
            wertsub = wertpruefen(dart52)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox20.Text = TextBox20.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox20.Text <> "" And tdOk = False Then
                TextBox20.Text = TextBox20.Text & " ERR"
                wertok = 0
            End If
        End If


        ' Third dart, parsed by the same rules with its own reset flags.
        tdTest = TextBox21.Text
        tdOk = False
        DoubleOver = False

        If TextBox21.Text = "b" Or TextBox21.Text = "B" Then
            dart53 = 25
            tdOk = True
        End If
        If TextBox21.Text = "BE" Or TextBox21.Text = "be" Or TextBox21.Text = "Be" Or TextBox21.Text = "bE" Then
            dart53 = 50
            tdOk = True
        End If
        If Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T" Then
            If IsNumeric(Mid(TextBox21.Text, 2)) Then
                dart53 = CInt(Mid(TextBox21.Text, 2))
                dart53 = dart53 * 3
                tdOk = True
            End If
        End If
        If Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D" Then
            If IsNumeric(Mid(TextBox21.Text, 2)) Then
                dart53 = CInt(Mid(TextBox21.Text, 2))
                If dart53 < 21 Or dart53 = 25 Then
                    dart53 = dart53 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If
        End If

        If IsNumeric(TextBox21.Text) Or tdOk = True Then
            If tdOk = False Then
                dart53 = TextBox21.Text
            End If
            wertsub = wertpruefen(dart53)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox21.Text = TextBox21.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox21.Text <> "" And tdOk = False Then
                TextBox21.Text = TextBox21.Text & " ERR"
                wertok = 0
            End If
        End If


        ' Darts are logged before the outcome is known, so a bust is still stored and still
        ' counted in WuerfeS5.
        If wertok = 1 Then
            Wurfspeicher(5, WuerfeS5 + 1) = dart51
            Wurfspeicher(5, WuerfeS5 + 2) = dart52
            Wurfspeicher(5, WuerfeS5 + 3) = dart53
            WuerfeS5 += 3

            ' Label5 holds the remaining score as text and is converted implicitly for the
            ' arithmetic; reaching exactly zero is a finish attempt that must satisfy the out
            ' rule.
            If Label5.Text - dart51 - dart52 - dart53 = 0 Then
                ' Each check overwrites wertok, so the last non-zero dart of the visit decides
                ' whether the finish counts. With doubleout 2 it must pass wertdoublepruefen, and
                ' with 3 either a triple or a double is accepted. With any other value no check
                ' runs and wertok stays 1.
                If dart51 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart51)
                End If
                If dart51 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart51)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart51)
                    End If
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart51 <> 0 And doubleout > 1 And dart51 < 21 And IsNumeric(TextBox19.Text) Then wertok = 0
                If dart52 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart52)
                End If
                If dart52 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart52)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart52)
                    End If
                End If
                If dart52 <> 0 And doubleout > 1 And dart52 < 21 And IsNumeric(TextBox20.Text) Then wertok = 0
                If dart53 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart53)
                End If
                If dart53 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart53)
                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart53)
                    End If
                End If
                If dart53 <> 0 And doubleout > 1 And dart53 < 21 And IsNumeric(TextBox21.Text) Then wertok = 0

                If wertok = 1 Then
                    ' Finished: the score becomes 0, and each empty second or third box takes one
                    ' dart back off WuerfeS5, so only thrown darts are counted.
                    Label5.Text = Label5.Text - dart51 - dart52 - dart53
                    If TextBox21.Text = "" Then
                        WuerfeS5 -= 1
                    End If
                    If TextBox20.Text = "" Then
                        WuerfeS5 -= 1
                    End If
                    wavabspielen(dart51 + dart52 + dart53)
                    ' Platz counts finishers, and the place text for the new count is shown in the
                    ' first box.
                    Platz += 1
                    TextBox19.Text = Platztext(Platz)
                    TextBox20.Text = ""
                    TextBox21.Text = ""
                    wertok = 0
                Else
                    ' Reaching zero with a finishing dart that fails the out rule is a bust;
                    ' Label5 keeps its old value and the boxes are cleared.
                    TextBox19.Text = "überworfen"
                    TextBox20.Text = ""
                    TextBox21.Text = ""
                    wertok = 0
                End If

            Else

                ' And binds tighter than Or, so this reads: remainder at least doubleout, or
                ' master out with a remainder of at least 2. With doubleout 2 and 50 left, 20, 20,
                ' 9 leave 1 and fall through to the bust branch, while 20, 20, 8 leave 2 and are
                ' subtracted.
                If Label5.Text - dart51 - dart52 - dart53 >= doubleout Or doubleout = 3 And Label5.Text - dart51 - dart52 - dart53 >= 2 Then
                    wavabspielen(dart51 + dart52 + dart53)
                    Label5.Text = Label5.Text - dart51 - dart52 - dart53
                    TextBox19.Text = ""
                    TextBox20.Text = ""
                    TextBox21.Text = ""
                    wertok = 0
                Else
                    ' A remainder below doubleout that is not zero, including any negative one,
                    ' cannot be finished, so the visit is a bust and Label5 is left unchanged.
                    If Label5.Text - dart51 - dart52 - dart53 < doubleout And Label5.Text - dart51 - dart52 - dart53 <> 0 Then
                        TextBox19.Text = "überworfen"
                        TextBox20.Text = ""
                        TextBox21.Text = ""
                        wertok = 0
                    End If
                End If

            End If
            Label13.Text = ""

            ' Dreida runs whenever the remaining score is 0 after a scored visit.
            If Label5.Text = 0 Then
                Dreida()
            End If


            ' For 501, a first visit of over 150 points (over 140 with master out) shows Label19.
            ' Later checks only hide it when the remainder cannot be finished in the darts left.
            If startwert = 501 Then
                If WuerfeS5 = 3 Then
                    ' Because And binds tighter than Or, 351 is the limit for every rule and 361
                    ' only for master out. Scoring 145 leaves 356, which shows Label19 only when
                    ' doubleout is 3.
                    If Label5.Text < 351 Or Label5.Text < 361 And doubleout = 3 Then
                        Label19.Visible = True
                    End If
                End If
                If WuerfeS5 = 6 Then
                    If Label5.Text < 171 Or Label5.Text < 181 And doubleout = 3 Then
                        If doubleout = 2 Then
                            ' Remainders below 171 that the code treats as not finishable with
                            ' three darts under double out hide Label19; other values leave it as
                            ' it was.
                            Select Case Label5.Text
                                Case 169
                                    Label19.Visible = False
                                Case 168
                                    Label19.Visible = False
                                Case 166
                                    Label19.Visible = False
                                Case 165
                                    Label19.Visible = False
                                Case 163
                                    Label19.Visible = False
                                Case 162
                                    Label19.Visible = False
                                Case 159
                                    Label19.Visible = False
                            End Select
                        End If
                        If doubleout = 3 Then
                            ' The same check for master out, with the limit raised to 181 and its
                            ' own list of remainders.
                            Select Case Label5.Text
                                Case 179
                                    Label19.Visible = False
                                Case 178
                                    Label19.Visible = False
                                Case 176
                                    Label19.Visible = False
                                Case 175
                                    Label19.Visible = False
                                Case 173
                                    Label19.Visible = False
                                Case 172
                                    Label19.Visible = False
                                Case 169
                                    Label19.Visible = False
                                Case 166
                                    Label19.Visible = False
                                Case 163
                                    Label19.Visible = False
                            End Select
                        End If
                    Else
                        Label19.Visible = False
                    End If
                End If

                ' WuerfeS5 must be exactly 9 here; any unfinished remainder after nine darts hides
                ' Label19.
                If WuerfeS5 = 9 AndAlso Label5.Text <> 0 Then
                    Label19.Visible = False
                End If
            End If


            ' For 301, the first visit is judged directly on the remainder with the same limits
            ' and lists as the 501 check at six darts. Six darts without a finish then hide
            ' Label19.
            If startwert = 301 Then
                If WuerfeS5 = 3 Then
                    If Label5.Text < 171 Or Label5.Text < 181 And doubleout = 3 Then
                        Label19.Visible = True
                        If doubleout = 2 Then
                            Select Case Label5.Text
                                Case 169
                                    Label19.Visible = False
                                Case 168
                                    Label19.Visible = False
                                Case 166
                                    Label19.Visible = False
                                Case 165
                                    Label19.Visible = False
                                Case 163
                                    Label19.Visible = False
                                Case 162
                                    Label19.Visible = False
                                Case 159
                                    Label19.Visible = False
                            End Select
                        End If
                        If doubleout = 3 Then
                            Select Case Label5.Text
                                Case 179
                                    Label19.Visible = False
                                Case 178
                                    Label19.Visible = False
                                Case 176
                                    Label19.Visible = False
                                Case 175
                                    Label19.Visible = False
                                Case 173
                                    Label19.Visible = False
                                Case 172
                                    Label19.Visible = False
                                Case 169
                                    Label19.Visible = False
                                Case 166
                                    Label19.Visible = False
                                Case 163
                                    Label19.Visible = False
                            End Select
                        End If
                    Else
                        Label19.Visible = False
                    End If
                End If

                If WuerfeS5 = 6 AndAlso Label5.Text <> 0 Then
                    Label19.Visible = False
                End If
            End If
        End If

        ' Clearing runs on every click, including rejected ones, because an empty box never
        ' assigns its dart and would otherwise keep the previous visit's points.
        dart51 = 0
        dart52 = 0
        dart53 = 0
    End Sub

End Class

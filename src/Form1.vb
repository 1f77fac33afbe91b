' Scores one visit of three darts in a countdown darts game whose remaining score is kept as text
' in Label1. Button1_Click reads each of TextBox7 to TextBox9 into a scored value and checks it
' with wertpruefen. Only when all three entries pass does it record them in Wurfspeicher and
' subtract their total. A visit that reaches exactly zero must also satisfy the out rule held in
' doubleout, while one that leaves too small a remainder is a bust and leaves Label1 unchanged.
' The dart counter WuerfeS1 then decides whether Label15 is shown, with separate rules for start
' values 501 and 301, and the dart fields are reset at the end so the next click begins from zero.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim spielstart As Short
    ''' <summary>
    ''' Starting score. Only 501 and 301 have a Label15 rule below, so any other value skips that
    ''' block.
    ''' </summary>
    Dim startwert As Short
    ''' <summary>
    ''' Scored values of the first, second and third dart of the visit. They are reset to 0 at the
    ''' end of every click, which is why an empty box counts as 0.
    ''' </summary>
    Dim dart11 As Integer
    Dim dart12 As Integer
    Dim dart13 As Integer
    ''' <summary>
    ''' Darts recorded so far, also used as the column offset for the next three entries in
    ''' Wurfspeicher. It grows by 3 on every recorded visit, including a bust, and by less on a
    ''' finish that left boxes empty.
    ''' </summary>
    Dim WuerfeS1 As Short
    ''' <summary>
    ''' Stays 1 while the visit is acceptable. Any entry that fails parsing or the value check sets
    ''' it to 0, and that skips recording and scoring.
    ''' </summary>
    Dim wertok As Short
    ''' <summary>
    ''' Holds wertpruefen's result, and only a result of 0 is acted on, as a wrong entry.
    ''' </summary>
    Dim wertsub As Single
    ''' <summary>
    ''' doubleout 2 requires a double finish, and 3 accepts a triple or a double. The same value is
    ''' the smallest remainder allowed without a bust, except that 3 also allows 2.
    ''' </summary>
    Dim doubleout As Short
    Dim tdTest As String
    ''' <summary>
    ''' Set once an entry matches a b, be, t or d form, so the entry is neither read as a plain
    ''' number nor reported as ERR.
    ''' </summary>
    Dim tdOk As Boolean
    ''' <summary>
    ''' Marks a d entry whose number is above 20 and not 25, such as d21. The parser accepts the
    ''' entry, but it is then shown as Falsch.
    ''' </summary>
    Dim DoubleOver As Boolean
    ''' <summary>
    ''' Count of finishes. It is incremented before it indexes Platztext, so the first finish shows
    ''' Platztext(1), and the array must reach every value Platz takes.
    ''' </summary>
    Dim Platz As Short
    Dim Platztext() As String
    ''' <summary>
    ''' Row 1 holds this player's darts as text in throw order, using columns WuerfeS1+1 to
    ''' WuerfeS1+3 for each visit. The second dimension must be large enough for every dart counted.
    ''' </summary>
    Dim Wurfspeicher(,) As String

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' All three boxes are parsed the same way, and each parse may clear wertok. Only after all
    ''' three does the recording step read wertok, so a single bad entry rejects the whole visit.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        wertok = 1 'Startwert Wurfbestätigung
        spielstart = 1 ' zweimal änderung

        'prüfung erster Wurf

        tdTest = TextBox7.Text
        tdOk = False
        DoubleOver = False

        ' A lone b or B scores 25, and the be form in any letter case scores 50.
        If TextBox7.Text = "b" Or TextBox7.Text = "B" Then
            dart11 = 25
            tdOk = True
        End If

        If TextBox7.Text = "BE" Or TextBox7.Text = "be" Or TextBox7.Text = "Be" Or TextBox7.Text = "bE" Then
            dart11 = 50
            tdOk = True
        End If

        ' A t prefix triples the number after it, so T20 gives 60 and t7 gives 21. The range is
        ' left to wertpruefen, and a bare t has no numeric rest, so it ends as ERR.
        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox7.Text, 2)) Then
            dart11 = CInt(Mid(TextBox7.Text, 2))
            dart11 = dart11 * 3
            tdOk = True
        End If

        ' A d prefix doubles numbers up to 20 and also 25, so D25 gives 50. Any other number keeps
        ' tdOk set but raises DoubleOver.
        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox7.Text, 2)) Then
            dart11 = CInt(Mid(TextBox7.Text, 2))
            If dart11 < 21 Or dart11 = 25 Then
                dart11 = dart11 * 2
                tdOk = True
            Else
                tdOk = True
                DoubleOver = True
            End If

        End If

        ' Empty text is neither numeric nor a matched form, so it passes silently and the dart
        ' stays 0. Any other unreadable text gets ERR.
        If IsNumeric(TextBox7.Text) Or tdOk = True Then
            If tdOk = False Then
                ' The plain number goes from text to Integer by implicit conversion.
                dart11 = TextBox7.Text
            End If

            wertsub = wertpruefen(dart11)
            If wertsub = 0 Or DoubleOver = True Then
                ' The marker stays in the box, so a later click without editing reads the box as
                ' unrecognised text.
                TextBox7.Text = TextBox7.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox7.Text <> "" And tdOk = False Then
                TextBox7.Text = TextBox7.Text & " ERR"
                wertok = 0 'Fehlermeldung
            End If
        End If

        'prüfung zweiter Wurf

        tdTest = TextBox8.Text
        ' Second dart. The flags are cleared again so a result from the first box cannot carry
        ' over.
        tdOk = False
        DoubleOver = False

        If TextBox8.Text = "b" Or TextBox8.Text = "B" Then
            dart12 = 25
            tdOk = True
        End If

        If TextBox8.Text = "BE" Or TextBox8.Text = "be" Or TextBox8.Text = "Be" Or TextBox8.Text = "bE" Then
            dart12 = 50
            tdOk = True
        End If

        If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox8.Text, 2)) Then
            dart12 = CInt(Mid(TextBox8.Text, 2))
            dart12 = dart12 * 3
            tdOk = True
        End If

        If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox8.Text, 2)) Then
            dart12 = CInt(Mid(TextBox8.Text, 2))
            If dart12 < 21 Or dart12 = 25 Then
                dart12 = dart12 * 2
                tdOk = True
            Else
                tdOk = True
                DoubleOver = True
            End If
        End If

        If IsNumeric(TextBox8.Text) Or tdOk = True Then
            If tdOk = False Then
                dart12 = TextBox8.Text
            End If

            wertsub = wertpruefen(dart12)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox8.Text = TextBox8.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox8.Text <> "" And tdOk = False Then
                TextBox8.Text = TextBox8.Text & " ERR"
                wertok = 0 'Fehlermeldung
            End If
        End If

        'prüfung drittter Wurf
        tdTest = TextBox9.Text
        ' Third dart, with the flags cleared as before.
        tdOk = False
        DoubleOver = False

        If TextBox9.Text = "b" Or TextBox9.Text = "B" Then
            dart13 = 25
            tdOk = True
        End If

        If TextBox9.Text = "BE" Or TextBox9.Text = "be" Or TextBox9.Text = "Be" Or TextBox9.Text = "bE" Then
            dart13 = 50
            tdOk = True
        End If
        ' Here the t and d tests run only when no bull form matched. The outcome is the same as in
        ' the other boxes, because b and be never start with t or d.
        If tdOk = False Then

            If (Mid(tdTest, 1, 1) = "t" Or Mid(tdTest, 1, 1) = "T") AndAlso IsNumeric(Mid(TextBox9.Text, 2)) Then
                dart13 = CInt(Mid(TextBox9.Text, 2))
                dart13 = dart13 * 3
                tdOk = True
            End If

            If (Mid(tdTest, 1, 1) = "d" Or Mid(tdTest, 1, 1) = "D") AndAlso IsNumeric(Mid(TextBox9.Text, 2)) Then
                dart13 = CInt(Mid(TextBox9.Text, 2))
                If dart13 < 21 Or dart13 = 25 Then
                    dart13 = dart13 * 2
                    tdOk = True
                Else
                    tdOk = True
                    DoubleOver = True
                End If
            End If

        End If
        If IsNumeric(TextBox9.Text) Or tdOk = True Then
            If tdOk = False Then
                dart13 = TextBox9.Text
            End If
            wertsub = wertpruefen(dart13)
            If wertsub = 0 Or DoubleOver = True Then
                TextBox9.Text = TextBox9.Text & " Falsch"
                wertok = 0
            End If
        Else
            If TextBox9.Text <> "" And tdOk = False Then
                TextBox9.Text = TextBox9.Text & " ERR"
                wertok = 0 'Fehlermeldung
            End If
        End If

        ' Only a visit with all three entries valid is stored and scored. Otherwise the boxes keep
        ' their markers and Label1 is unchanged.
        If wertok = 1 Then
            ' The darts are stored before the finish and bust decisions, so a bust is recorded and
            ' counted in WuerfeS1 too.
            Wurfspeicher(1, WuerfeS1 + 1) = dart11
            Wurfspeicher(1, WuerfeS1 + 2) = dart12
            Wurfspeicher(1, WuerfeS1 + 3) = dart13
            WuerfeS1 = WuerfeS1 + 3
            ' Label1.Text is converted for the arithmetic, so it must always hold a number. A
            ' total equal to the remainder is a finish attempt: with 40 left, D20 in the first box
            ' and the other boxes empty, 40 - 40 - 0 - 0 = 0.
            If Label1.Text - dart11 - dart12 - dart13 = 0 Then
                ' Each nonzero dart overwrites wertok in turn, so the last dart that scored
                ' decides whether the finish counts. The check gets the scored value, and a plain
                ' number typed up to 20 counts as a single.
                If dart11 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart11)

                End If
                ' Under doubleout 3 a triple is tried first, and a double is accepted when the
                ' triple check fails.
                If dart11 <> 0 And doubleout = 3 Then

                    wertok = werttriplepruefen(dart11)

                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart11)
                    End If
                End If
                ' A plain number up to 20 is a single, which finishes neither double nor master out.
                If dart11 <> 0 And doubleout > 1 And dart11 < 21 And IsNumeric(TextBox7.Text) Then wertok = 0

                If dart12 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart12)

                End If
                If dart12 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart12)

                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart12)
                    End If
                End If
                If dart12 <> 0 And doubleout > 1 And dart12 < 21 And IsNumeric(TextBox8.Text) Then wertok = 0

                If dart13 <> 0 And doubleout = 2 Then
                    wertok = wertdoublepruefen(dart13)

                End If
                If dart13 <> 0 And doubleout = 3 Then
                    wertok = werttriplepruefen(dart13)

                    If wertok = 0 Then
                        wertok = wertdoublepruefen(dart13)
                    End If
                End If
                If dart13 <> 0 And doubleout > 1 And dart13 < 21 And IsNumeric(TextBox9.Text) Then wertok = 0

                ' For a doubleout below 2, none of the checks above run, so any exact total
                ' finishes.
                If wertok = 1 Then

                    Label1.Text = Label1.Text - dart11 - dart12 - dart13
                    '100% Doubleout
                    If TextBox9.Text = "" Then
                        ' Empty later boxes mean the leg ended earlier, so part of the 3 added
                        ' above is taken back. A one-dart finish adds 3 and then subtracts 2, a
                        ' net of 1.
                        WuerfeS1 = WuerfeS1 - 1
                    End If
                    If TextBox8.Text = "" Then
                        WuerfeS1 = WuerfeS1 - 1
                    End If

                    wavabspielen(dart11 + dart12 + dart13)
                    ' Platz advances before the lookup, and TextBox7 then shows that placing text.
                    Platz = Platz + 1
                    TextBox7.Text = Platztext(Platz)
                    TextBox8.Text = ""
                    TextBox9.Text = ""
                    wertok = 0
                Else
                    ' A finish that breaks the out rule is a bust. Label1 keeps its value, but the
                    ' darts were already stored and counted.
                    TextBox7.Text = "überworfen"
                    TextBox8.Text = ""
                    TextBox9.Text = ""
                    wertok = 0

                End If
            Else
                ' A visit that does not finish must leave at least doubleout, or at least 2 under
                ' doubleout 3. For example, with 60 left and 58 scored under doubleout 3, the test
                ' 2 >= 3 fails but the second test passes, so Label1 becomes 2.
                If (Label1.Text - dart11 - dart12 - dart13) >= doubleout Or (doubleout = 3 And Label1.Text - dart11 - dart12 - dart13 >= 2) Then
                    wavabspielen(dart11 + dart12 + dart13)
                    Label1.Text = Label1.Text - dart11 - dart12 - dart13
                    TextBox7.Text = ""
                    TextBox8.Text = ""
                    TextBox9.Text = ""
                    wertok = 0
                Else
                    ' A lower remainder, including an overshoot below zero, is a bust. For
                    ' example, 40 left and 39 scored under doubleout 2 leaves 1.
                    If (Label1.Text - dart11 - dart12 - dart13) < doubleout And (Label1.Text - dart11 - dart12 - dart13) <> 0 Then
                        TextBox7.Text = "überworfen"
                        TextBox8.Text = ""
                        TextBox9.Text = ""
                        wertok = 0

                    End If
                End If

            End If
            Label13.Text = ""
            ' Dreida runs once the remainder reaches 0.
            If Label1.Text = 0 Then
                Dreida()
            End If


            ' A finish can cut WuerfeS1 by 1 or 2, so the exact counts 3, 6 and 9 tested below may
            ' be skipped. Any other count leaves Label15 as it is.
            If startwert = 501 Then
                ' And binds tighter than Or, so this reads as under 351, or under 361 with
                ' doubleout 3.
                If WuerfeS1 = 3 AndAlso (Label1.Text < 351 Or Label1.Text < 361 And doubleout = 3) Then 'Warum doubleout 3?
                    Label15.Visible = True
                End If

                ' After six darts the label is only ever hidden here. That happens when the
                ' remainder is above the limit, or when it equals one of the values listed for the
                ' out rule in force. For example, with doubleout 2, 165 left hides it and 164 left
                ' changes nothing.
                If WuerfeS1 = 6 Then
                    If Label1.Text < 171 Or Label1.Text < 181 And doubleout = 3 Then
                        If doubleout = 2 Then
                            Select Case Label1.Text
                                Case 169
                                    Label15.Visible = False
                                Case 168
                                    Label15.Visible = False
                                Case 166
                                    Label15.Visible = False
                                Case 165
                                    Label15.Visible = False
                                Case 163
                                    Label15.Visible = False
                                Case 162
                                    Label15.Visible = False
                                Case 159
                                    Label15.Visible = False
                            End Select


                        End If
                        If doubleout = 3 Then
                            Select Case Label1.Text
                                Case 179
                                    Label15.Visible = False
                                Case 178
                                    Label15.Visible = False
                                Case 176
                                    Label15.Visible = False
                                Case 175
                                    Label15.Visible = False
                                Case 173
                                    Label15.Visible = False
                                Case 172
                                    Label15.Visible = False
                                Case 169
                                    Label15.Visible = False
                                Case 166
                                    Label15.Visible = False
                                Case 163
                                    Label15.Visible = False

                            End Select
                        End If
                    Else
                        Label15.Visible = False
                    End If
                End If
                ' After nine darts, any result other than a finished leg hides it.
                If WuerfeS1 = 9 Then
                    If Label1.Text <> 0 Then
                        Label15.Visible = False
                    End If
                End If
            End If

            ' For 301 the first visit does both steps at once. The label is shown below 171, or
            ' below 181 under doubleout 3, and then hidden again for the listed remainders; after
            ' six darts anything but 0 hides it.
            If startwert = 301 Then
                If WuerfeS1 = 3 Then
                    If Label1.Text < 171 Or Label1.Text < 181 And doubleout = 3 Then 'Warum doubleout 3?
                        Label15.Visible = True
                        If doubleout = 2 Then
                            Select Case Label1.Text
                                Case 169
                                    Label15.Visible = False
                                Case 168
                                    Label15.Visible = False
                                Case 166
                                    Label15.Visible = False
                                Case 165
                                    Label15.Visible = False
                                Case 163
                                    Label15.Visible = False
                                Case 162
                                    Label15.Visible = False
                                Case 159
                                    Label15.Visible = False

                            End Select


                        End If
                        If doubleout = 3 Then ' mit 3 Darts aus

                            Select Case Label1.Text
                                Case 179
                                    Label15.Visible = False
                                Case 178
                                    Label15.Visible = False
                                Case 176
                                    Label15.Visible = False
                                Case 175
                                    Label15.Visible = False
                                Case 173
                                    Label15.Visible = False
                                Case 172
                                    Label15.Visible = False
                                Case 169
                                    Label15.Visible = False
                                Case 166
                                    Label15.Visible = False
                                Case 163
                                    Label15.Visible = False

                            End Select
                        End If
                    Else
                        Label15.Visible = False
                    End If
                End If
                If WuerfeS1 = 6 Then
                    If Label1.Text <> 0 Then
                        Label15.Visible = False
                    End If
                End If
            End If
        End If

' Every click ends at this reset. Clearing the darts here is what lets an empty box count as 0 on
' the next click.
Abbruch:
        dart11 = 0
        dart12 = 0
        dart13 = 0
    End Sub
End Class

' Runs a darts scoreboard for up to six players, where Label1 to Label6 hold each player's
' remaining score and the WuerfeS counters with Wurfspeicher hold the darts thrown. While
' spielstart is 0, the radio buttons set the start value (501 or 301) and the out rule kept in
' doubleout (3 master, 2 double, 1 straight). Once spielstart is nonzero, the radio buttons snap
' back to those values. The suggestion buttons look up a checkout text for a player's remaining
' score and show it in Label13. Button7 first runs Dreida to fix names and three-dart averages,
' then appends each active player's throws and average to text files under DartDaten.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variablen"
    ''' <summary>
    ''' Dart count for player 6, matching WuerfeS1 to WuerfeS5; it is the divisor in Dreida and the
    ''' loop bound over Wurfspeicher(6, I) when saving.
    ''' </summary>
    Dim WuerfeS6 As Short
    ''' <summary>
    ''' Checkout suggestion texts indexed by remaining score: vorschlag is read for double out up to
    ''' 170, vorschlag3 for master out up to 180.
    ''' </summary>
    Dim vorschlag(), vorschlag3() As String
    ''' <summary>
    ''' DartDaten is the folder that every player file is combined into; SpielerFile holds the last
    ''' path built and is overwritten for each player in both save routines.
    ''' </summary>
    Dim DartDaten, SpielerFile As String
    ''' <summary>
    ''' Player names fixed by Dreida and used as the start of the file names, so equal names make
    ''' two players append to the same files.
    ''' </summary>
    Dim Name1, Name2, Name3, Name4, Name5, Name6 As String
    ''' <summary>
    ''' Three-dart average per player at index 1 to 6, written by Dreida and read by speichern3DA;
    ''' it needs room for index 6 before Dreida runs.
    ''' </summary>
    Dim Wert3DA() As Single
#End Region

#Region "Windows Form Designer generated code"
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
#End Region

#Region "Function"
    ''' <summary>
    ''' Fixes each player's name, falling back to "SpielerN" for an empty box, and works out each
    ''' player's three-dart average from points scored so far. Labels 7 to 12 are cleared first, so
    ''' a player with no darts shows nothing rather than an old average.
    ''' </summary>
    Sub Dreida()
        Label7.Text = "" : Label8.Text = "" : Label9.Text = ""
        Label10.Text = "" : Label11.Text = "" : Label12.Text = ""
        Name1 = TextBox1.Text : Name2 = TextBox2.Text : Name3 = TextBox3.Text
        Name4 = TextBox4.Text : Name5 = TextBox5.Text : Name6 = TextBox6.Text
        ' The defaults also decide the file names in both save routines, so two unnamed games
        ' write to the same Spieler files.
        If Name1 = "" Then Name1 = "Spieler1"
        If Name2 = "" Then Name2 = "Spieler2"
        If Name3 = "" Then Name3 = "Spieler3"
        If Name4 = "" Then Name4 = "Spieler4"
        If Name5 = "" Then Name5 = "Spieler5"
        If Name6 = "" Then Name6 = "Spieler6"

        If WuerfeS1 > 0 Then
            ' Points scored are the start value minus the remaining score in Label1, which VB
            ' converts from text to a number. Dividing by darts gives points per dart, and times 3
            ' gives the three-dart average. Example: 501 start, "321" left after 12 darts gives
            ' 180 / 12 * 3 = 45.
            wertsub = ((startwert - Label1.Text) / WuerfeS1) * 3
            ' Two decimals: 100 points in 9 darts gives 33.333... and is kept as 33.33.
            wertsub = Math.Round(wertsub, 2)
            ' Str puts a leading space before a non-negative number and always uses a period, so
            ' the label reads "3DA  45" or "3DA  33.33". The same value is kept in Wert3DA for
            ' saving.
            Label7.Text = "3DA " & Str(wertsub) : Wert3DA(1) = wertsub
        End If

        If WuerfeS2 > 0 Then
            wertsub = ((startwert - Label2.Text) / WuerfeS2) * 3
            wertsub = Math.Round(wertsub, 2)
            Label8.Text = "3DA " & Str(wertsub) : Wert3DA(2) = wertsub
        End If

        If WuerfeS3 > 0 Then
            wertsub = ((startwert - Label3.Text) / WuerfeS3) * 3
            wertsub = Math.Round(wertsub, 2)
            Label9.Text = "3DA " & Str(wertsub) : Wert3DA(3) = wertsub
        End If

        If WuerfeS4 <> 0 Then
            wertsub = ((startwert - Label4.Text) / WuerfeS4) * 3
            wertsub = Math.Round(wertsub, 2)
            Label10.Text = "3DA " & Str(wertsub) : Wert3DA(4) = wertsub
        End If

        If WuerfeS5 <> 0 Then
            wertsub = ((startwert - Label5.Text) / WuerfeS5) * 3
            wertsub = Math.Round(wertsub, 2)
            Label11.Text = "3DA " & Str(wertsub) : Wert3DA(5) = wertsub
        End If

        If WuerfeS6 > 0 Then
            wertsub = ((startwert - Label6.Text) / WuerfeS6) * 3
            wertsub = Math.Round(wertsub, 2)
            Label12.Text = "3DA " & Str(wertsub) : Wert3DA(6) = wertsub
        End If
    End Sub

    ''' <summary>
    ''' 1 where one dart can score the value: 0 to 20, 25, 50, a double 2-40 or a triple 3-60;
    ''' else 0.
    ''' </summary>
    Function wertpruefen(ByVal dart As Integer) As Short
        ' And binds tighter than Or, so the first test reads (0 to 20) or 25 or 50.
        wertpruefen = 0
        If dart >= 0 And dart <= 20 Or dart = 25 Or dart = 50 Then wertpruefen = 1
        ' A value passes if any test matches. 57 is not a single but is a triple (57 Mod 3 = 0),
        ' so it returns 1. 41 is above 40, odd, and not a multiple of 3, so it stays 0.
        If wertdoublepruefen(dart) = 1 Or werttriplepruefen(dart) = 1 Then wertpruefen = 1
    End Function

    ''' <summary>
    ''' 1 for a double (2, 4, ... 40) or the bull's eye (50), else 0.
    ''' </summary>
    Function wertdoublepruefen(ByVal dart As Integer) As Short
        wertdoublepruefen = 0
        ' Read as (2 to 40 and even) or 50. 38 gives 1; 42 is even but above 40, so 0; 50 gives 1
        ' through the Or.
        If dart >= 2 And dart <= 40 And dart Mod 2 = 0 Or dart = 50 Then wertdoublepruefen = 1
    End Function

    ''' <summary>
    ''' 1 for a triple (3, 6, ... 60), else 0.
    ''' </summary>
    Function werttriplepruefen(ByVal dart As Integer) As Short
        werttriplepruefen = 0
        ' 0 fails the lower bound and 63 the upper one; 57 passes, 59 gives 0 because 59 Mod 3 is
        ' 2.
        If dart >= 3 And dart <= 60 And dart Mod 3 = 0 Then werttriplepruefen = 1
    End Function

    ''' <summary>
    ''' Plays wav\&lt;Punkte&gt;.wav beside the program for a scored turn. The base directory is
    ''' the program's folder also where a test host loads the form.
    ''' </summary>
    Sub wavabspielen(ByVal Punkte As Short)
        ' The Short is joined as text, so 180 plays wav\180.wav. My.Computer.Audio.Play with only
        ' a path plays in the background, so the call returns before the sound ends.
        My.Computer.Audio.Play(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wav", Punkte & ".wav"))
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        ' spielstart 0 means no game is running, so the out rule may change; doubleout 3 is the
        ' master-out code read by the suggestion buttons.
        If spielstart = 0 Then
            doubleout = 3 : Button8.Text = "Vorschlag" & vbCr & "Master out"
            Button9.Text = "Vorschlag" & vbCr & "Master out"
            Button10.Text = "Vorschlag" & vbCr & "Master out"
            Button11.Text = "Vorschlag" & vbCr & "Master out"
            Button12.Text = "Vorschlag" & vbCr & "Master out"
            Button13.Text = "Vorschlag" & vbCr & "Master out"
        Else
            ' During a game the radio buttons are pushed back to match doubleout. The reset raises
            ' CheckedChanged again, but that call lands in this same branch and re-checks a button
            ' that is already checked, so it stops.
            If doubleout = 3 Then RadioButton5.Checked = True
            If doubleout = 2 Then RadioButton4.Checked = True
            If doubleout = 1 Then RadioButton3.Checked = True
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Code 2 selects double out, which limits suggestions to scores up to 170.
        If spielstart = 0 Then
            doubleout = 2 : Button8.Text = "Vorschlag" & vbCr & "Double out"
            Button9.Text = "Vorschlag" & vbCr & "Double out"
            Button10.Text = "Vorschlag" & vbCr & "Double out"
            Button11.Text = "Vorschlag" & vbCr & "Double out"
            Button12.Text = "Vorschlag" & vbCr & "Double out"
            Button13.Text = "Vorschlag" & vbCr & "Double out"
        Else
            If doubleout = 3 Then RadioButton5.Checked = True
            If doubleout = 2 Then RadioButton4.Checked = True
            If doubleout = 1 Then RadioButton3.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Code 1 is straight out; the suggestion buttons then show only the plain advice text.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If spielstart = 0 Then
            doubleout = 1
        Else
            If doubleout = 3 Then RadioButton5.Checked = True
            If doubleout = 2 Then RadioButton4.Checked = True
            If doubleout = 1 Then RadioButton3.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Like the out rule, the start value can be chosen only before the game starts.
        If spielstart = 0 Then
            ' Resetting all six score labels makes every player start from the chosen value, and
            ' Dreida later subtracts the labels from this same startwert.
            startwert = 501 : Label1.Text = startwert : Label2.Text = startwert : Label3.Text = startwert
            Label4.Text = startwert : Label5.Text = startwert : Label6.Text = startwert
        Else
            ' Puts the check back on the start value in use, so the game's average base cannot
            ' change mid-game.
            If startwert = 501 Then RadioButton1.Checked = True
            If startwert = 301 Then RadioButton2.Checked = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If spielstart = 0 Then
            startwert = 301 : Label1.Text = startwert : Label2.Text = startwert : Label3.Text = startwert
            Label4.Text = startwert : Label5.Text = startwert : Label6.Text = startwert
        Else
            If startwert = 501 Then RadioButton1.Checked = True
            If startwert = 301 Then RadioButton2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a checkout suggestion for player 1's remaining score in Label13. The three If blocks
    ''' run in turn, and the last matching one sets the text.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' And does not short-circuit, so Label1.Text is converted to a number even when doubleout
        ' is not 3. Any other rule, or 181 and more, lands in the Else with "Nicht möglich", which
        ' the next blocks may overwrite. Example: master out with 200 left gives "Nicht möglich".
        If doubleout = 3 And Label1.Text < 181 Then
            Label13.Text = vorschlag3(Label1.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        ' With double out, the earlier "Nicht möglich" is replaced. Example: 100 left gives
        ' vorschlag(100), 170 gives vorschlag(170), and 171 stays "Nicht möglich".
        If doubleout = 2 And Label1.Text < 171 Then
            Label13.Text = vorschlag(Label1.Text)
        ElseIf doubleout = 2 And Label1.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        ' Straight out has no table, so the fixed advice text replaces whatever the first block
        ' set.
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    ''' <summary>
    ''' Same three-step choice as Button8_Click, read from player 2's score in Label2.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If doubleout = 3 And Label2.Text < 181 Then
            Label13.Text = vorschlag3(Label2.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        If doubleout = 2 And Label2.Text < 171 Then
            Label13.Text = vorschlag(Label2.Text)
        ElseIf doubleout = 2 And Label2.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    ''' <summary>
    ''' Same three-step choice as Button8_Click, read from player 3's score in Label3.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If doubleout = 3 And Label3.Text < 181 Then
            Label13.Text = vorschlag3(Label3.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        If doubleout = 2 And Label3.Text < 171 Then
            Label13.Text = vorschlag(Label3.Text)
        ElseIf doubleout = 2 And Label3.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    ''' <summary>
    ''' Same three-step choice as Button8_Click, read from player 4's score in Label4.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If doubleout = 3 And Label4.Text < 181 Then
            Label13.Text = vorschlag3(Label4.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        If doubleout = 2 And Label4.Text < 171 Then
            Label13.Text = vorschlag(Label4.Text)
        ElseIf doubleout = 2 And Label4.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    ''' <summary>
    ''' Same three-step choice as Button8_Click, read from player 5's score in Label5.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If doubleout = 3 And Label5.Text < 181 Then
            Label13.Text = vorschlag3(Label5.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        If doubleout = 2 And Label5.Text < 171 Then
            Label13.Text = vorschlag(Label5.Text)
        ElseIf doubleout = 2 And Label5.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    ''' <summary>
    ''' Same three-step choice as Button8_Click, read from player 6's score in Label6.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If doubleout = 3 And Label6.Text < 181 Then
            Label13.Text = vorschlag3(Label6.Text)
        Else : Label13.Text = "Nicht möglich"
        End If
        If doubleout = 2 And Label6.Text < 171 Then
            Label13.Text = vorschlag(Label6.Text)
        ElseIf doubleout = 2 And Label6.Text > 170 Then
            Label13.Text = "Nicht möglich"
        End If
        If doubleout = 1 Then
            Label13.Text = "Ihr spielt Straight out" & vbCr & "Einfach werfen und mitrechnen" & vbCr & "damit es nicht zu viel wird"
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Dreida sets the names and the averages that both save routines read, so it runs first.
        Dreida()
        speichernWuerfe()
        speichern3DA()
    End Sub

    ''' <summary>
    ''' Appends one block per player with darts to Name_Darts.txt in DartDaten: the name as a header
    ''' only for a new file, a timestamp, each throw, and a blank line. Every player has their own
    ''' Try, so a failure for one player shows a message and the others are still written.
    ''' </summary>
    Sub speichernWuerfe()
        Dim I As Integer
        Dim sFile As String
        Dim ja As Boolean
        Dim floFk As Single
        If WuerfeS1 > 0 Then
            sFile = Name1 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ' The check must come before the StreamWriter is created, because opening in
                ' append mode creates the file; checked afterwards, it would always exist and the
                ' header would never be written.
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine(Name1)
                End If
                sw.WriteLine(DateTime.Now)
                ' Writes throws 1 to WuerfeS1 from row 1 of Wurfspeicher in throwing order.
                For I = 1 To WuerfeS1 ' Throw to file
                    sw.WriteLine(Wurfspeicher(1, I))
                    ' The fractional part of I / 3 is 0 only for multiples of 3, so "---" closes
                    ' each turn of three darts. Example: I = 6 gives 2.0 and a separator; I = 7
                    ' gives 2.333 and none.
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    ' A last turn of fewer than three darts gets no separator; the blank line
                    ' below still ends the session.
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                ' The empty line parts this game from the next block appended later to the same
                ' file.
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' Players 2 to 6 repeat the same steps with their own name, dart count and row of
        ' Wurfspeicher.
        If WuerfeS2 > 0 Then
            sFile = Name2 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)

                If Not ja Then
                    sw.WriteLine(Name2)

                End If
                sw.WriteLine(DateTime.Now)
                For I = 1 To WuerfeS2 ' Throw to file
                    sw.WriteLine(Wurfspeicher(2, I))
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS3 > 0 Then
            sFile = Name3 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)

                If Not ja Then
                    sw.WriteLine(Name3)

                End If
                sw.WriteLine(DateTime.Now)
                For I = 1 To WuerfeS3 ' Throw to file
                    sw.WriteLine(Wurfspeicher(3, I))
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS4 > 0 Then
            sFile = Name4 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)

                If Not ja Then
                    sw.WriteLine(Name4)
                End If
                sw.WriteLine(DateTime.Now)
                For I = 1 To WuerfeS4 ' Throw to file
                    sw.WriteLine(Wurfspeicher(4, I))
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS5 > 0 Then
            sFile = Name5 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine(Name5)
                End If
                sw.WriteLine(DateTime.Now)
                For I = 1 To WuerfeS5 ' Throw to file
                    sw.WriteLine(Wurfspeicher(5, I))
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS6 > 0 Then
            sFile = Name6 & "_Darts.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine(Name6)
                End If
                sw.WriteLine(DateTime.Now)
                For I = 1 To WuerfeS6 ' Throw to file
                    sw.WriteLine(Wurfspeicher(6, I))
                    floFk = I / 3.0#
                    floFk = floFk - Fix(floFk)
                    If floFk = 0 Then sw.WriteLine("---")
                Next
                sw.WriteLine()
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends one timestamped average per player to Name_3DA.txt, reading the value Dreida stored
    ''' in Wert3DA. The file only grows, giving one line per saved game.
    ''' </summary>
    Sub speichern3DA()
        Dim ja As Boolean
        Dim sFile As String
        If WuerfeS1 > 0 Then
            sFile = Name1 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ' Tested before opening, as in speichernWuerfe, so the title and tab-indented name
                ' appear only once at the top of a new file.
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name1)
                End If
                ' Timestamp and average are joined with a tab, and both use the current culture's
                ' text form, unlike the Str output on the labels.
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(1))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS2 > 0 Then
            sFile = Name2 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name2)
                End If
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(2))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS3 > 0 Then
            sFile = Name3 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name3)
                End If
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(3))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS4 <> 0 Then
            sFile = Name4 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name4)
                End If
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(4))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS5 <> 0 Then
            sFile = Name5 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name5)
                End If
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(5))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If WuerfeS6 > 0 Then
            sFile = Name6 & "_3DA.txt"
            SpielerFile = System.IO.Path.Combine(DartDaten, sFile)
            Try
                ja = System.IO.File.Exists(SpielerFile)
                Dim sw As New System.IO.StreamWriter(SpielerFile, True)
                If Not ja Then
                    sw.WriteLine("3 Dart Average")
                    sw.WriteLine(vbTab & Name6)
                End If
                sw.WriteLine(DateTime.Now & vbTab & Wert3DA(6))
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
#End Region

End Class

' Mono's WinForms is not thread-safe: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays through the shown window: darts typed into the boxes, the form's own buttons clicked.
''' </summary>
Public Class SpielTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh form and starts from a
    ''' game that has not begun.
    ''' </summary>
    Private ReadOnly f As New WindowsApplication1.Form1

    Public Sub New()
        ' The form must be shown. WinForms reports Visible as False for a control whose parent is
        ' not shown, so the hint assertions depend on this call.
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
    End Sub

    ' Types up to three darts into player n's boxes (player 1: TextBox7-9) and clicks his button.
    Private Sub Wurf(n As Integer, ParamArray darts As String())
        For i = 0 To 2
            ' Player n's boxes are TextBox 3n+4 to 3n+6, so player 6 gets TextBox22 to TextBox24.
            ' Darts not given are written as "", which clears any marks left from an earlier turn
            ' and counts those darts as 0.
            Steuerelement(Of TextBox)("TextBox" & (4 + 3 * n + i)).Text = If(i < darts.Length, darts(i), "")
        Next
        ' PerformClick runs the player's click handler before returning, so the assertions that
        ' follow see the new rest.
        Steuerelement(Of Button)("Button" & n).PerformClick()
    End Sub

    Private Function Steuerelement(Of T As Control)(name As String) As T
        ' Passing True searches nested containers. If no control has the name, indexing element 0
        ' throws and the test fails.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub Start_ZeigtEinSpiel501DoubleOut()
        For n = 1 To 6
            Assert.Equal("501", Steuerelement(Of Label)("Label" & n).Text)
        Next
        Assert.True(f.RadioButton1.Checked)
        Assert.True(f.RadioButton4.Checked)
        Assert.Equal("Vorschlag" & vbCr & "Double out", f.Button13.Text)
        Assert.False(f.Label20.Visible)
    End Sub

    <Fact>
    Public Sub Wurf_ZiehtDieDartsVomRestAb()
        ' Three triples of 20 give 180, and 501 - 180 = 321. The next turn is 25 + 50 + 40 = 115,
        ' leaving 386.
        Wurf(1, "t20", "T20", "t20")
        Assert.Equal("321", f.Label1.Text)
        Assert.Equal("", f.TextBox7.Text)
        Wurf(2, "b", "BE", "d20")
        Assert.Equal("386", f.Label2.Text)
        Wurf(3, "20")
        Assert.Equal("481", f.Label3.Text)
    End Sub

    <Fact>
    Public Sub FalscheEingaben_WerdenMarkiertUndNichtGezaehlt()
        ' Each dart here is refused for its own reason: 75 is out of range, "x" has no known form,
        ' and a double of 21 does not exist. Because any refused dart discards the whole turn,
        ' Label1 stays at 501.
        Wurf(1, "t25", "x", "d21")
        Assert.Equal("t25 Falsch", f.TextBox7.Text)
        Assert.Equal("x ERR", f.TextBox8.Text)
        Assert.Equal("d21 Falsch", f.TextBox9.Text)
        Assert.Equal("501", f.Label1.Text)
        ' Numbers too big for a dart are refused too, not a crash, for every player.
        For n = 1 To 6
            Wurf(n, "99999", "t20000", "d99999")
            Assert.Equal("99999 Falsch", Steuerelement(Of TextBox)("TextBox" & (4 + 3 * n)).Text)
            Assert.Equal("d99999 Falsch", Steuerelement(Of TextBox)("TextBox" & (6 + 3 * n)).Text)
            Assert.Equal("501", Steuerelement(Of Label)("Label" & n).Text)
        Next
        ' The refused darts were not counted: this is the first turn, so the hint shows.
        Wurf(1, "t20", "t20", "t20")
        Assert.Equal("321", f.Label1.Text)
        Assert.True(f.Label15.Visible)
    End Sub

    <Fact>
    Public Sub Ueberworfen_LaesstDenRestStehen()
        Wurf(1, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "t20")
        ' After two turns the rest is 141. A third 180 would go below 0, so the turn is a bust and
        ' 141 stays.
        Wurf(1, "t20", "t20", "t20")
        Assert.Equal("überworfen", f.TextBox7.Text)
        Assert.Equal("141", f.Label1.Text)
        ' A rest of 1 cannot be finished on a double.
        Wurf(1, "t20", "t20", "20")
        Assert.Equal("überworfen", f.TextBox7.Text)
        Assert.Equal("141", f.Label1.Text)
    End Sub

    <Fact>
    Public Sub DoubleOut_BeendetNurAufEinemDoppel()
        Wurf(1, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "t20")
        ' 60 + 60 + 21 = 141 would reach 0, but the last dart is a plain 21, not a double, so the
        ' turn busts. Then 60 + 57 + 24 = 141 finishes on double 12.
        Wurf(1, "t20", "t20", "21")
        Assert.Equal("überworfen", f.TextBox7.Text)
        Assert.Equal("141", f.Label1.Text)
        Wurf(1, "t20", "t19", "d12")
        Assert.Equal("0", f.Label1.Text)
        Assert.Equal("Winner", f.TextBox7.Text)
        Wurf(2, "t20", "t20", "t20")
        Wurf(2, "t20", "t20", "t20")
        ' Player 2 is left on 501 - 180 - 180 - 121 = 20 for the single-20 bust and then the
        ' double-5 finish.
        Wurf(2, "t20", "t20", "1")
        ' A plain 20 is the single field, not a double.
        Wurf(2, "20")
        Assert.Equal("überworfen", f.TextBox10.Text)
        Assert.Equal("20", f.Label2.Text)
        Wurf(2, "10", "d5")
        Assert.Equal("Zweiter", f.TextBox10.Text)
    End Sub

    <Theory>
    <InlineData(False), InlineData(True)>
    Public Sub Vorschlag_ZeigtDenWegFuerDenRest(master As Boolean)
        ' In these tests RadioButton5 selects master out, and Button8 asks for a suggestion for
        ' player 1's rest.
        If master Then f.RadioButton5.PerformClick()
        f.Button8.PerformClick()
        Assert.Equal("Nicht möglich", f.Label13.Text)
        Wurf(1, "t20", "t20", "t20")
        ' 60 + 57 + 34 = 151, so the rest is 501 - 180 - 151 = 170.
        Wurf(1, "t20", "t19", "d17")
        f.Button8.PerformClick()
        Assert.Equal("Rest 170   Mögliche " & If(master, "Master", "Double") & " out:" & vbCr & "T20 T20 BE", f.Label13.Text)
        ' Down through 157 ... 52: each route shown adds up to the rest and ends on a field that
        ' may finish.
        For Each dart In {"13", "6", "3", "15", "t16", "4", "7", "2", "4", "3", "4", "9"}
            Wurf(1, dart)
            f.Button8.PerformClick()
            ' The first line of Label13 is the header. Every later line is one route, written as
            ' fields separated by spaces.
            For Each weg In f.Label13.Text.Split(ControlChars.Cr).Skip(1)
                Dim felder = weg.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim summe = 0
                For Each feld In felder
                    If feld = "BE" Or feld = "B" Then
                        summe += If(feld = "BE", 50, 25)
                    Else
                        ' After B and BE, each field is an optional T or D followed by a number
                        ' from 1 to 20, so a triple counts three times its number and a double
                        ' twice.
                        Dim zahl = CInt(feld.TrimStart("T"c, "D"c))
                        Assert.InRange(zahl, 1, 20)
                        summe += zahl * If(feld(0) = "T"c, 3, If(feld(0) = "D"c, 2, 1))
                    End If
                Next
                Assert.Equal(CInt(f.Label1.Text), summe)
                Dim letztes = felder.Last()
                ' And binds tighter than Or. A route may end on BE or a double, and in master out
                ' also on a triple.
                Assert.True(letztes = "BE" Or letztes(0) = "D"c Or master And letztes(0) = "T"c, weg)
            Next
        Next
    End Sub

    <Fact>
    Public Sub MasterOut_BeendetAufDreifachUndBleibtNachDemStart()
        f.RadioButton5.PerformClick()
        Assert.Equal("Vorschlag" & vbCr & "Master out", f.Button8.Text)
        Assert.Equal("Vorschlag" & vbCr & "Master out", f.Button13.Text)
        ' The start value and out mode are chosen before the first throw. The click on
        ' RadioButton4 after the throw has no effect, so master out stays selected.
        f.RadioButton2.PerformClick()
        Wurf(1, "t20", "t20", "t20")
        f.RadioButton4.PerformClick()
        Assert.True(f.RadioButton5.Checked)
        Assert.Equal("Vorschlag" & vbCr & "Master out", f.Button8.Text)
        f.Button8.PerformClick()
        Assert.StartsWith("Rest 121   Mögliche Master out:", f.Label13.Text)
        ' From 121, a single 1 as the last dart busts, and so does a plain 16. The finish 60 + 40
        ' + 21 = 121 is accepted because the last dart is worth 21.
        Wurf(1, "t20", "t20", "1")
        Assert.Equal("überworfen", f.TextBox7.Text)
        Wurf(1, "t20", "t15", "16")
        Assert.Equal("überworfen", f.TextBox7.Text)
        Wurf(1, "t20", "d20", "21")
        Assert.Equal("Winner", f.TextBox7.Text)
    End Sub

    <Fact>
    Public Sub StraightOut_BeendetAufEinfach()
        ' With RadioButton3, straight out, 301 - 180 - 121 = 0 finishes on a single 1.
        f.RadioButton3.PerformClick()
        f.RadioButton2.PerformClick()
        Wurf(1, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "1")
        Assert.Equal("Winner", f.TextBox7.Text)
        f.Button8.PerformClick()
        Assert.StartsWith("Ihr spielt Straight out", f.Label13.Text)
    End Sub

    <Fact>
    Public Sub Dreida_ZeigtDenSchnittJedesWerfersBeimFinish()
        Wurf(2, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "t20")
        Wurf(1, "t20", "t20", "1")
        ' Finished with the first dart of the fourth turn: ten darts, not twelve.
        Wurf(1, "d10")
        ' Player 1 used 9 + 1 darts for 501, and 501 * 3 / 10 = 150.3. Player 2 has 180 after
        ' three darts. Player 3 never threw, so that label stays empty. Player n's average is in
        ' Label 6+n.
        Assert.Equal("3DA  150.3", f.Label7.Text)
        Assert.Equal("3DA  180", f.Label8.Text)
        Assert.Equal("", f.Label9.Text)
    End Sub

    <Fact>
    Public Sub Hinweis_ZeigtSichNurSolangeEinNeunDarterMoeglichIst()
        Wurf(1, "t20", "t20", "t20")
        Assert.True(f.Label15.Visible)
        Wurf(3, "t20", "t20", "20")
        ' Player n's hint is Label 14+n. Player 3's rest of 361 is not under 351, so that hint
        ' stays hidden.
        Assert.False(f.Label17.Visible)
        Wurf(1, "t20", "t20", "t20")
        Assert.True(f.Label15.Visible)
        ' After nine darts player 1 still has 140 left, so the hint goes away.
        Wurf(1, "1")
        Assert.False(f.Label15.Visible)
    End Sub

    <Fact>
    Public Sub Wurf_SpieltSeinenKlang()
        ' The file that stubs/asound.conf routes the sound device to.
        Dim roh = "/tmp/darts-sound.raw"
        IO.File.Delete(roh)
        Wurf(1, "t20", "t20", "t20")
        Dim bis = Date.Now.AddSeconds(5)
        ' Polls for up to five seconds, because the sound file may be written only after the click
        ' returns.
        Do Until (IO.File.Exists(roh) AndAlso New IO.FileInfo(roh).Length > 0) Or Date.Now > bis
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(IO.File.Exists(roh) AndAlso New IO.FileInfo(roh).Length > 0)
    End Sub

    <Fact>
    Public Sub Startwert301_GiltNurVorDemErstenWurf()
        f.RadioButton2.PerformClick()
        For n = 1 To 6
            Assert.Equal("301", Steuerelement(Of Label)("Label" & n).Text)
        Next
        Wurf(1, "t20", "t20", "t20")
        Assert.Equal("121", f.Label1.Text)
        f.RadioButton1.PerformClick()
        ' Once a dart has been thrown, clicking RadioButton1 changes neither the selection nor the
        ' rest of a player who has not thrown yet.
        Assert.True(f.RadioButton2.Checked)
        Assert.Equal("301", f.Label2.Text)
    End Sub

    <Fact>
    Public Sub Spieler6_WirftUndBeendet()
        Wurf(6, "t20", "t20", "t20")
        Assert.Equal("321", f.Label6.Text)
        ' Player 6's hint is Label20. A rest of 321 after the first turn is under 351, so it
        ' shows.
        Assert.True(f.Label20.Visible)
        Wurf(6, "t20", "t20", "t20")
        Wurf(6, "t20", "t19", "d12")
        Assert.Equal("Winner", f.TextBox22.Text)
        Assert.Equal("3DA  167", f.Label12.Text)
    End Sub

    <Fact>
    Public Sub Speichern_HaengtDartsUndSchnittJedesWerfersAn()
        Dim ordner = IO.Path.Combine(Application.StartupPath, "DartDaten")
        Dim dateien = {"TestAnna_Darts.txt", "TestAnna_3DA.txt", "TestBernd_Darts.txt", "TestBernd_3DA.txt", "TestCarl_Darts.txt", "TestCarl_3DA.txt"}
        For Each d In dateien
            IO.File.Delete(IO.Path.Combine(ordner, d))
        Next
        Try
            f.TextBox1.Text = "TestAnna" : f.TextBox2.Text = "TestBernd" : f.TextBox3.Text = "TestCarl"
            Wurf(2, "t20", "t20")
            Wurf(1, "t20", "t20", "t20")
            Wurf(1, "t20", "t20", "t20")
            Wurf(1, "t20", "t19", "d12")
            ' Button7 saves. Two saves check that it appends to existing files and does not
            ' overwrite them.
            f.Button7.PerformClick()
            f.Button7.PerformClick()

            Dim anna = IO.File.ReadAllLines(IO.Path.Combine(ordner, "TestAnna_Darts.txt"))
            Assert.Equal("TestAnna", anna(0))
            Assert.True(Date.TryParse(anna(1), Nothing))
            ' Each save appends a date line, one line per dart, "---" after each turn, and a blank
            ' line. The name line at the top is written only once, which is why the file has 15 +
            ' 14 lines.
            Assert.Equal({"60", "60", "60", "---", "60", "60", "60", "---", "60", "57", "24", "---", ""}, anna.Skip(2).Take(13))
            Assert.Equal(1, anna.Count(Function(z) z = "TestAnna"))
            Assert.Equal(anna.Length, 2 * 14 + 1)
            Dim bernd = IO.File.ReadAllLines(IO.Path.Combine(ordner, "TestBernd_Darts.txt"))
            ' Skips the date line. Player 2's empty third box is saved as 0, and that dart counts
            ' toward the average of 120.
            Assert.Equal({"TestBernd", "60", "60", "0", "---", ""}, bernd.Take(7).Where(Function(z, i) i <> 1))

            Dim schnitt = IO.File.ReadAllLines(IO.Path.Combine(ordner, "TestAnna_3DA.txt"))
            Assert.Equal(4, schnitt.Length)
            Assert.Equal("3 Dart Average", schnitt(0))
            Assert.Equal(vbTab & "TestAnna", schnitt(1))
            Assert.EndsWith(vbTab & "167", schnitt(3))
            Assert.EndsWith(vbTab & "120", IO.File.ReadAllLines(IO.Path.Combine(ordner, "TestBernd_3DA.txt"))(2))
            ' A named player who never threw gets no files.
            Assert.False(IO.File.Exists(IO.Path.Combine(ordner, "TestCarl_Darts.txt")))
            Assert.False(IO.File.Exists(IO.Path.Combine(ordner, "TestCarl_3DA.txt")))
        Finally
            For Each d In dateien
                IO.File.Delete(IO.Path.Combine(ordner, d))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Hinweis_Spieler2VerstecktNichtDenVonSpieler1()
        ' Player 2's turns change only player 2's hint label, so player 1's hint, shown after six
        ' darts on 141, stays visible.
        Wurf(1, "t20", "t20", "t20")
        Wurf(2, "t20")
        Wurf(1, "t20", "t20", "t20")
        Wurf(2, "t20")
        Assert.True(f.Label15.Visible)
        Assert.False(f.Label16.Visible)
    End Sub
End Class

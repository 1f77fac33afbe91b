' Layout of the form: the controls for six player columns, the start value, the out rule,
' saving and the checkout suggestion.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    Public Sub New()
        InitializeComponent()
        ReDim Platztext(6)
        ReDim vorschlag(170)
        ReDim vorschlag3(180)
        ReDim Wert3DA(6)
        ' Players 1 to 6, with room for far more darts than one leg takes, busted turns included.
        ReDim Wurfspeicher(6, 999)
        DartDaten = System.IO.Path.Combine(Application.StartupPath, "DartDaten")
        System.IO.Directory.CreateDirectory(DartDaten)
    End Sub

    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(155, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 36)
        Me.Label1.Text = "501"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 82)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(155, 20)
        Me.TextBox7.TabIndex = 1
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(12, 108)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(155, 20)
        Me.TextBox8.TabIndex = 2
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 134)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(155, 20)
        Me.TextBox9.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(155, 28)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Wurf"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 196)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(155, 40)
        Me.Button8.TabIndex = 5
        Me.Button8.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 242)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(155, 20)
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.Green
        Me.Label15.Location = New System.Drawing.Point(12, 266)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(155, 20)
        Me.Label15.Text = "Perfektes Leg noch möglich"
        Me.Label15.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(175, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(155, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(175, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 36)
        Me.Label2.Text = "501"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(175, 82)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(155, 20)
        Me.TextBox10.TabIndex = 7
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(175, 108)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(155, 20)
        Me.TextBox11.TabIndex = 8
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(175, 134)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(155, 20)
        Me.TextBox12.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(175, 162)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(155, 28)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Wurf"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(175, 196)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(155, 40)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(175, 242)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(155, 20)
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Green
        Me.Label16.Location = New System.Drawing.Point(175, 266)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(155, 20)
        Me.Label16.Text = "Perfektes Leg noch möglich"
        Me.Label16.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(338, 12)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(155, 20)
        Me.TextBox3.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(338, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 36)
        Me.Label3.Text = "501"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(338, 82)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(155, 20)
        Me.TextBox13.TabIndex = 13
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(338, 108)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(155, 20)
        Me.TextBox14.TabIndex = 14
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(338, 134)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(155, 20)
        Me.TextBox15.TabIndex = 15
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(338, 162)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(155, 28)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Wurf"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(338, 196)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(155, 40)
        Me.Button10.TabIndex = 17
        Me.Button10.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(338, 242)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(155, 20)
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Green
        Me.Label17.Location = New System.Drawing.Point(338, 266)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(155, 20)
        Me.Label17.Text = "Perfektes Leg noch möglich"
        Me.Label17.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(501, 12)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(155, 20)
        Me.TextBox4.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(501, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 36)
        Me.Label4.Text = "501"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(501, 82)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(155, 20)
        Me.TextBox16.TabIndex = 19
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(501, 108)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(155, 20)
        Me.TextBox17.TabIndex = 20
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(501, 134)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(155, 20)
        Me.TextBox18.TabIndex = 21
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(501, 162)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(155, 28)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Wurf"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(501, 196)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(155, 40)
        Me.Button11.TabIndex = 23
        Me.Button11.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(501, 242)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(155, 20)
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Green
        Me.Label18.Location = New System.Drawing.Point(501, 266)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(155, 20)
        Me.Label18.Text = "Perfektes Leg noch möglich"
        Me.Label18.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(664, 12)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(155, 20)
        Me.TextBox5.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(664, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 36)
        Me.Label5.Text = "501"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(664, 82)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(155, 20)
        Me.TextBox19.TabIndex = 25
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(664, 108)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(155, 20)
        Me.TextBox20.TabIndex = 26
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(664, 134)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(155, 20)
        Me.TextBox21.TabIndex = 27
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(664, 162)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(155, 28)
        Me.Button5.TabIndex = 28
        Me.Button5.Text = "Wurf"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(664, 196)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(155, 40)
        Me.Button12.TabIndex = 29
        Me.Button12.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(664, 242)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(155, 20)
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Green
        Me.Label19.Location = New System.Drawing.Point(664, 266)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(155, 20)
        Me.Label19.Text = "Perfektes Leg noch möglich"
        Me.Label19.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(827, 12)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(155, 20)
        Me.TextBox6.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(827, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 36)
        Me.Label6.Text = "501"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(827, 82)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(155, 20)
        Me.TextBox22.TabIndex = 31
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(827, 108)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(155, 20)
        Me.TextBox23.TabIndex = 32
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(827, 134)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(155, 20)
        Me.TextBox24.TabIndex = 33
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(827, 162)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(155, 28)
        Me.Button6.TabIndex = 34
        Me.Button6.Text = "Wurf"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(827, 196)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(155, 40)
        Me.Button13.TabIndex = 35
        Me.Button13.Text = "Vorschlag" & Global.Microsoft.VisualBasic.ChrW(13) & "Double out"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(827, 242)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(155, 20)
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Green
        Me.Label20.Location = New System.Drawing.Point(827, 266)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(155, 20)
        Me.Label20.Text = "Perfektes Leg noch möglich"
        Me.Label20.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 296)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(155, 76)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.Text = "Startwert"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "501"
        Me.RadioButton1.Checked = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(10, 46)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "301"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Location = New System.Drawing.Point(175, 296)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(155, 102)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.Text = "Out-Regel"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Straight out"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(10, 46)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.Text = "Double out"
        Me.RadioButton4.Checked = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(10, 72)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.Text = "Master out"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 380)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(155, 28)
        Me.Button7.TabIndex = 38
        Me.Button7.Text = "Speichern"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label13.Location = New System.Drawing.Point(338, 296)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(478, 150)
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(990, 458)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label13)
        Me.Name = "Form1"
        Me.Text = "Darts"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button115 = New System.Windows.Forms.Button()
        Me.Button114 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button113 = New System.Windows.Forms.Button()
        Me.Button112 = New System.Windows.Forms.Button()
        Me.Button111 = New System.Windows.Forms.Button()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Button104 = New System.Windows.Forms.Button()
        Me.Button105 = New System.Windows.Forms.Button()
        Me.Button106 = New System.Windows.Forms.Button()
        Me.Button107 = New System.Windows.Forms.Button()
        Me.Button108 = New System.Windows.Forms.Button()
        Me.Button109 = New System.Windows.Forms.Button()
        Me.Button110 = New System.Windows.Forms.Button()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button103 = New System.Windows.Forms.Button()
        Me.Button102 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button100 = New System.Windows.Forms.Button()
        Me.Button101 = New System.Windows.Forms.Button()
        Me.Button92 = New System.Windows.Forms.Button()
        Me.Button93 = New System.Windows.Forms.Button()
        Me.Button94 = New System.Windows.Forms.Button()
        Me.Button95 = New System.Windows.Forms.Button()
        Me.Button96 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.Button91 = New System.Windows.Forms.Button()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button116 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button115
        '
        Me.Button115.Location = New System.Drawing.Point(1377, 6)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(97, 25)
        Me.Button115.TabIndex = 260
        Me.Button115.Text = "データ呼込"
        Me.Button115.UseVisualStyleBackColor = True
        '
        'Button114
        '
        Me.Button114.Location = New System.Drawing.Point(1377, 68)
        Me.Button114.Name = "Button114"
        Me.Button114.Size = New System.Drawing.Size(97, 25)
        Me.Button114.TabIndex = 259
        Me.Button114.Text = "データ反映保存"
        Me.Button114.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.GroupBox1.Controls.Add(Me.Button113)
        Me.GroupBox1.Controls.Add(Me.Button112)
        Me.GroupBox1.Controls.Add(Me.Button111)
        Me.GroupBox1.Controls.Add(Me.TextBox15)
        Me.GroupBox1.Location = New System.Drawing.Point(1170, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(96, 139)
        Me.GroupBox1.TabIndex = 258
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "操作画面"
        '
        'Button113
        '
        Me.Button113.Location = New System.Drawing.Point(15, 46)
        Me.Button113.Name = "Button113"
        Me.Button113.Size = New System.Drawing.Size(65, 22)
        Me.Button113.TabIndex = 3
        Me.Button113.Text = "ペースト"
        Me.Button113.UseVisualStyleBackColor = True
        '
        'Button112
        '
        Me.Button112.Location = New System.Drawing.Point(15, 18)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(65, 22)
        Me.Button112.TabIndex = 2
        Me.Button112.Text = "コピー"
        Me.Button112.UseVisualStyleBackColor = True
        '
        'Button111
        '
        Me.Button111.Location = New System.Drawing.Point(15, 103)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(63, 22)
        Me.Button111.TabIndex = 1
        Me.Button111.Text = "反映実行"
        Me.Button111.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(15, 78)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(48, 19)
        Me.TextBox15.TabIndex = 0
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(1068, 12)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(50, 19)
        Me.TextBox8.TabIndex = 257
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(1068, 34)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(50, 19)
        Me.TextBox9.TabIndex = 256
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(1068, 56)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(50, 19)
        Me.TextBox10.TabIndex = 255
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(1068, 78)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(50, 19)
        Me.TextBox11.TabIndex = 254
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(1068, 100)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(50, 19)
        Me.TextBox12.TabIndex = 253
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(1068, 122)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(50, 19)
        Me.TextBox13.TabIndex = 252
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(1068, 144)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(50, 19)
        Me.TextBox14.TabIndex = 251
        '
        'Button104
        '
        Me.Button104.Location = New System.Drawing.Point(1015, 12)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(50, 22)
        Me.Button104.TabIndex = 250
        Me.Button104.Text = "Cre-8"
        Me.Button104.UseVisualStyleBackColor = True
        '
        'Button105
        '
        Me.Button105.Location = New System.Drawing.Point(1015, 34)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(50, 22)
        Me.Button105.TabIndex = 249
        Me.Button105.Text = "Cre-9"
        Me.Button105.UseVisualStyleBackColor = True
        '
        'Button106
        '
        Me.Button106.Location = New System.Drawing.Point(1015, 56)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(50, 22)
        Me.Button106.TabIndex = 248
        Me.Button106.Text = "Cre-10"
        Me.Button106.UseVisualStyleBackColor = True
        '
        'Button107
        '
        Me.Button107.Location = New System.Drawing.Point(1015, 78)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(50, 22)
        Me.Button107.TabIndex = 247
        Me.Button107.Text = "Cre-11"
        Me.Button107.UseVisualStyleBackColor = True
        '
        'Button108
        '
        Me.Button108.Location = New System.Drawing.Point(1015, 100)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(50, 22)
        Me.Button108.TabIndex = 246
        Me.Button108.Text = "Cre-12"
        Me.Button108.UseVisualStyleBackColor = True
        '
        'Button109
        '
        Me.Button109.Location = New System.Drawing.Point(1015, 122)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(50, 22)
        Me.Button109.TabIndex = 245
        Me.Button109.Text = "Cre-13"
        Me.Button109.UseVisualStyleBackColor = True
        '
        'Button110
        '
        Me.Button110.Location = New System.Drawing.Point(1015, 144)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(50, 22)
        Me.Button110.TabIndex = 244
        Me.Button110.Text = "Cre-14"
        Me.Button110.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(937, 144)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(50, 19)
        Me.TextBox7.TabIndex = 243
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(937, 122)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(50, 19)
        Me.TextBox6.TabIndex = 242
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(937, 100)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(50, 19)
        Me.TextBox5.TabIndex = 241
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(937, 78)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(50, 19)
        Me.TextBox4.TabIndex = 240
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(937, 56)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(50, 19)
        Me.TextBox3.TabIndex = 239
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(937, 34)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(50, 19)
        Me.TextBox2.TabIndex = 238
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(937, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(50, 19)
        Me.TextBox1.TabIndex = 237
        '
        'Button103
        '
        Me.Button103.Location = New System.Drawing.Point(884, 144)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(50, 22)
        Me.Button103.TabIndex = 236
        Me.Button103.Text = "Cre-7"
        Me.Button103.UseVisualStyleBackColor = True
        '
        'Button102
        '
        Me.Button102.Location = New System.Drawing.Point(884, 122)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(50, 22)
        Me.Button102.TabIndex = 235
        Me.Button102.Text = "Cre-6"
        Me.Button102.UseVisualStyleBackColor = True
        '
        'Button97
        '
        Me.Button97.Location = New System.Drawing.Point(884, 12)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(50, 22)
        Me.Button97.TabIndex = 234
        Me.Button97.Text = "Cre-1"
        Me.Button97.UseVisualStyleBackColor = True
        '
        'Button98
        '
        Me.Button98.Location = New System.Drawing.Point(884, 34)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(50, 22)
        Me.Button98.TabIndex = 233
        Me.Button98.Text = "Cre-2"
        Me.Button98.UseVisualStyleBackColor = True
        '
        'Button99
        '
        Me.Button99.Location = New System.Drawing.Point(884, 56)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(50, 22)
        Me.Button99.TabIndex = 232
        Me.Button99.Text = "Cre-3"
        Me.Button99.UseVisualStyleBackColor = True
        '
        'Button100
        '
        Me.Button100.Location = New System.Drawing.Point(884, 78)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(50, 22)
        Me.Button100.TabIndex = 231
        Me.Button100.Text = "Cre-4"
        Me.Button100.UseVisualStyleBackColor = True
        '
        'Button101
        '
        Me.Button101.Location = New System.Drawing.Point(884, 100)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(50, 22)
        Me.Button101.TabIndex = 230
        Me.Button101.Text = "Cre-5"
        Me.Button101.UseVisualStyleBackColor = True
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(743, 12)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(50, 22)
        Me.Button92.TabIndex = 229
        Me.Button92.Text = "×"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Button93
        '
        Me.Button93.Location = New System.Drawing.Point(743, 34)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(50, 22)
        Me.Button93.TabIndex = 228
        Me.Button93.Text = "×"
        Me.Button93.UseVisualStyleBackColor = True
        '
        'Button94
        '
        Me.Button94.Location = New System.Drawing.Point(743, 56)
        Me.Button94.Name = "Button94"
        Me.Button94.Size = New System.Drawing.Size(50, 22)
        Me.Button94.TabIndex = 227
        Me.Button94.Text = "×"
        Me.Button94.UseVisualStyleBackColor = True
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(743, 78)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(50, 22)
        Me.Button95.TabIndex = 226
        Me.Button95.Text = "×"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(743, 100)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(50, 22)
        Me.Button96.TabIndex = 225
        Me.Button96.Text = "×"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(687, 12)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(50, 22)
        Me.Button85.TabIndex = 224
        Me.Button85.Text = "教員01"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(687, 34)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(50, 22)
        Me.Button86.TabIndex = 223
        Me.Button86.Text = "教員02"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(687, 56)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(50, 22)
        Me.Button87.TabIndex = 222
        Me.Button87.Text = "教員03"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(687, 78)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(50, 22)
        Me.Button88.TabIndex = 221
        Me.Button88.Text = "教員04"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(687, 100)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(50, 22)
        Me.Button89.TabIndex = 220
        Me.Button89.Text = "教員05理"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(687, 122)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(50, 22)
        Me.Button90.TabIndex = 219
        Me.Button90.Text = "教員06"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button91
        '
        Me.Button91.Location = New System.Drawing.Point(687, 144)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(50, 22)
        Me.Button91.TabIndex = 218
        Me.Button91.Text = "教員07"
        Me.Button91.UseVisualStyleBackColor = True
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(631, 122)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(50, 22)
        Me.Button83.TabIndex = 217
        Me.Button83.Text = "教員08"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(631, 144)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(50, 22)
        Me.Button84.TabIndex = 216
        Me.Button84.Text = "教員09"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Button78
        '
        Me.Button78.Location = New System.Drawing.Point(631, 12)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(50, 22)
        Me.Button78.TabIndex = 215
        Me.Button78.Text = "教員10"
        Me.Button78.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(631, 34)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(50, 22)
        Me.Button79.TabIndex = 214
        Me.Button79.Text = "教員11"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(631, 56)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(50, 22)
        Me.Button80.TabIndex = 213
        Me.Button80.Text = "教員12"
        Me.Button80.UseVisualStyleBackColor = True
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(631, 78)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(50, 22)
        Me.Button81.TabIndex = 212
        Me.Button81.Text = "教員13"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(631, 100)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(50, 22)
        Me.Button82.TabIndex = 211
        Me.Button82.Text = "教員14"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(462, 12)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(50, 22)
        Me.Button59.TabIndex = 210
        Me.Button59.Text = "教員05"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(463, 34)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(50, 22)
        Me.Button60.TabIndex = 209
        Me.Button60.Text = "教員15"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(462, 56)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(50, 22)
        Me.Button61.TabIndex = 208
        Me.Button61.Text = "教員16"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(463, 78)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(50, 22)
        Me.Button62.TabIndex = 207
        Me.Button62.Text = "教員17"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(462, 100)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(50, 22)
        Me.Button63.TabIndex = 206
        Me.Button63.Text = "教員18"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(463, 122)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(50, 22)
        Me.Button64.TabIndex = 205
        Me.Button64.Text = "教員19"
        Me.Button64.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(463, 144)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(50, 22)
        Me.Button65.TabIndex = 204
        Me.Button65.Text = "教員20"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(519, 12)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(50, 22)
        Me.Button66.TabIndex = 203
        Me.Button66.Text = "教員21"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(519, 34)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(50, 22)
        Me.Button67.TabIndex = 202
        Me.Button67.Text = "教員22"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(519, 56)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(50, 22)
        Me.Button68.TabIndex = 201
        Me.Button68.Text = "教員23"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'Button69
        '
        Me.Button69.Location = New System.Drawing.Point(519, 78)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(50, 22)
        Me.Button69.TabIndex = 200
        Me.Button69.Text = "×"
        Me.Button69.UseVisualStyleBackColor = True
        '
        'Button70
        '
        Me.Button70.Location = New System.Drawing.Point(519, 100)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(50, 22)
        Me.Button70.TabIndex = 199
        Me.Button70.Text = "×"
        Me.Button70.UseVisualStyleBackColor = True
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(519, 122)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(50, 22)
        Me.Button71.TabIndex = 198
        Me.Button71.Text = "×"
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Button72
        '
        Me.Button72.Location = New System.Drawing.Point(519, 144)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(50, 22)
        Me.Button72.TabIndex = 197
        Me.Button72.Text = "×"
        Me.Button72.UseVisualStyleBackColor = True
        '
        'Button73
        '
        Me.Button73.Location = New System.Drawing.Point(575, 12)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(50, 22)
        Me.Button73.TabIndex = 196
        Me.Button73.Text = "×"
        Me.Button73.UseVisualStyleBackColor = True
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(575, 34)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(50, 22)
        Me.Button74.TabIndex = 195
        Me.Button74.Text = "×"
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Button75
        '
        Me.Button75.Location = New System.Drawing.Point(575, 56)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(50, 22)
        Me.Button75.TabIndex = 194
        Me.Button75.Text = "×"
        Me.Button75.UseVisualStyleBackColor = True
        '
        'Button76
        '
        Me.Button76.Location = New System.Drawing.Point(575, 78)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(50, 22)
        Me.Button76.TabIndex = 193
        Me.Button76.Text = "×"
        Me.Button76.UseVisualStyleBackColor = True
        '
        'Button77
        '
        Me.Button77.Location = New System.Drawing.Point(575, 100)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(50, 22)
        Me.Button77.TabIndex = 192
        Me.Button77.Text = "×"
        Me.Button77.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(406, 100)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(50, 22)
        Me.Button58.TabIndex = 191
        Me.Button58.Text = "×"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(407, 78)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(50, 22)
        Me.Button57.TabIndex = 190
        Me.Button57.Text = "×"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(407, 56)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(50, 22)
        Me.Button56.TabIndex = 189
        Me.Button56.Text = "×"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(406, 34)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(50, 22)
        Me.Button55.TabIndex = 188
        Me.Button55.Text = "×"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(406, 12)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(50, 22)
        Me.Button54.TabIndex = 187
        Me.Button54.Text = "×"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(350, 144)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(50, 22)
        Me.Button53.TabIndex = 186
        Me.Button53.Text = "×"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(350, 122)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(50, 22)
        Me.Button52.TabIndex = 185
        Me.Button52.Text = "×"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(351, 100)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(50, 22)
        Me.Button51.TabIndex = 184
        Me.Button51.Text = "×"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(350, 78)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(50, 22)
        Me.Button50.TabIndex = 183
        Me.Button50.Text = "教員24"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(351, 56)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(50, 22)
        Me.Button49.TabIndex = 182
        Me.Button49.Text = "教員25"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(350, 34)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(50, 22)
        Me.Button48.TabIndex = 181
        Me.Button48.Text = "教員26"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(350, 12)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(50, 22)
        Me.Button47.TabIndex = 180
        Me.Button47.Text = "教員27"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(294, 144)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(50, 22)
        Me.Button46.TabIndex = 179
        Me.Button46.Text = "教員28"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(294, 122)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(50, 22)
        Me.Button45.TabIndex = 178
        Me.Button45.Text = "教員29"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(294, 100)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(50, 22)
        Me.Button44.TabIndex = 177
        Me.Button44.Text = "教員30"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(294, 78)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(50, 22)
        Me.Button43.TabIndex = 176
        Me.Button43.Text = "教員31"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(294, 56)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(50, 22)
        Me.Button42.TabIndex = 175
        Me.Button42.Text = "教員32"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(294, 34)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(50, 22)
        Me.Button41.TabIndex = 174
        Me.Button41.Text = "教員33"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(294, 12)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(50, 22)
        Me.Button40.TabIndex = 173
        Me.Button40.Text = "教員34"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(816, 144)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(50, 22)
        Me.Button39.TabIndex = 172
        Me.Button39.Text = "理科3"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(816, 122)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(50, 22)
        Me.Button38.TabIndex = 171
        Me.Button38.Text = "理科2"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(816, 100)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(50, 22)
        Me.Button37.TabIndex = 170
        Me.Button37.Text = "理科1"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(816, 78)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(50, 22)
        Me.Button36.TabIndex = 169
        Me.Button36.Text = "理科"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(816, 56)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(50, 22)
        Me.Button35.TabIndex = 168
        Me.Button35.Text = "美術"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(816, 34)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(50, 22)
        Me.Button34.TabIndex = 167
        Me.Button34.Text = "音楽"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(816, 12)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(50, 22)
        Me.Button33.TabIndex = 166
        Me.Button33.Text = "体育"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(236, 78)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(50, 22)
        Me.Button32.TabIndex = 165
        Me.Button32.Text = "3-8"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(236, 56)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(50, 22)
        Me.Button31.TabIndex = 164
        Me.Button31.Text = "3-7"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(236, 34)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(50, 22)
        Me.Button30.TabIndex = 163
        Me.Button30.Text = "3-6"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(236, 12)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(50, 22)
        Me.Button29.TabIndex = 162
        Me.Button29.Text = "3-5"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(180, 144)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(50, 22)
        Me.Button28.TabIndex = 161
        Me.Button28.Text = "3-4"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(180, 122)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(50, 22)
        Me.Button27.TabIndex = 160
        Me.Button27.Text = "3-3"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(180, 100)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(50, 22)
        Me.Button26.TabIndex = 159
        Me.Button26.Text = "3-2"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(180, 78)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(50, 22)
        Me.Button25.TabIndex = 158
        Me.Button25.Text = "3-1"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(180, 56)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(50, 22)
        Me.Button24.TabIndex = 157
        Me.Button24.Text = "×"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(180, 34)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(50, 22)
        Me.Button23.TabIndex = 156
        Me.Button23.Text = "行"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(180, 12)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(50, 22)
        Me.Button22.TabIndex = 155
        Me.Button22.Text = "音T"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(124, 144)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(50, 22)
        Me.Button21.TabIndex = 154
        Me.Button21.Text = "英S"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(124, 122)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(50, 22)
        Me.Button20.TabIndex = 153
        Me.Button20.Text = "美T"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(124, 100)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(50, 22)
        Me.Button19.TabIndex = 152
        Me.Button19.Text = "選"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(124, 78)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(50, 22)
        Me.Button18.TabIndex = 151
        Me.Button18.Text = "書"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(124, 56)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(50, 22)
        Me.Button17.TabIndex = 150
        Me.Button17.Text = "数S"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(124, 34)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(50, 22)
        Me.Button16.TabIndex = 149
        Me.Button16.Text = "英T"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(124, 12)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(50, 22)
        Me.Button15.TabIndex = 148
        Me.Button15.Text = "数T"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(68, 144)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(50, 22)
        Me.Button14.TabIndex = 147
        Me.Button14.Text = "集"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(68, 122)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(50, 22)
        Me.Button13.TabIndex = 146
        Me.Button13.Text = "総"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(68, 100)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(50, 22)
        Me.Button12.TabIndex = 145
        Me.Button12.Text = "道"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(68, 78)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(50, 22)
        Me.Button11.TabIndex = 144
        Me.Button11.Text = "学"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(68, 56)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(50, 22)
        Me.Button10.TabIndex = 143
        Me.Button10.Text = "家"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(68, 34)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(50, 22)
        Me.Button9.TabIndex = 142
        Me.Button9.Text = "技"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(68, 12)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(50, 22)
        Me.Button8.TabIndex = 141
        Me.Button8.Text = "体"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 144)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(50, 22)
        Me.Button7.TabIndex = 140
        Me.Button7.Text = "美"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 122)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(50, 22)
        Me.Button6.TabIndex = 139
        Me.Button6.Text = "音"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(12, 100)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(50, 22)
        Me.Button5.TabIndex = 138
        Me.Button5.Text = "英"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 78)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(50, 22)
        Me.Button4.TabIndex = 137
        Me.Button4.Text = "理"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 56)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(50, 22)
        Me.Button3.TabIndex = 136
        Me.Button3.Text = "数"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 34)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(50, 22)
        Me.Button2.TabIndex = 135
        Me.Button2.Text = "社"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 22)
        Me.Button1.TabIndex = 134
        Me.Button1.Text = "国"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(8, 176)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(1500, 578)
        Me.DataGridView1.TabIndex = 133
        '
        'Button116
        '
        Me.Button116.Location = New System.Drawing.Point(1377, 37)
        Me.Button116.Name = "Button116"
        Me.Button116.Size = New System.Drawing.Size(95, 25)
        Me.Button116.TabIndex = 261
        Me.Button116.Text = "データ反映"
        Me.Button116.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1375, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 44)
        Me.Label1.TabIndex = 262
        Me.Label1.Text = "※　自動呼込にするときは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　grade3-base.txt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　の名で保存してください"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(1398, 99)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(105, 19)
        Me.TextBox16.TabIndex = 263
        Me.TextBox16.Text = "bgrade3-base.txt"
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1524, 761)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button116)
        Me.Controls.Add(Me.Button115)
        Me.Controls.Add(Me.Button114)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Button104)
        Me.Controls.Add(Me.Button105)
        Me.Controls.Add(Me.Button106)
        Me.Controls.Add(Me.Button107)
        Me.Controls.Add(Me.Button108)
        Me.Controls.Add(Me.Button109)
        Me.Controls.Add(Me.Button110)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button103)
        Me.Controls.Add(Me.Button102)
        Me.Controls.Add(Me.Button97)
        Me.Controls.Add(Me.Button98)
        Me.Controls.Add(Me.Button99)
        Me.Controls.Add(Me.Button100)
        Me.Controls.Add(Me.Button101)
        Me.Controls.Add(Me.Button92)
        Me.Controls.Add(Me.Button93)
        Me.Controls.Add(Me.Button94)
        Me.Controls.Add(Me.Button95)
        Me.Controls.Add(Me.Button96)
        Me.Controls.Add(Me.Button85)
        Me.Controls.Add(Me.Button86)
        Me.Controls.Add(Me.Button87)
        Me.Controls.Add(Me.Button88)
        Me.Controls.Add(Me.Button89)
        Me.Controls.Add(Me.Button90)
        Me.Controls.Add(Me.Button91)
        Me.Controls.Add(Me.Button83)
        Me.Controls.Add(Me.Button84)
        Me.Controls.Add(Me.Button78)
        Me.Controls.Add(Me.Button79)
        Me.Controls.Add(Me.Button80)
        Me.Controls.Add(Me.Button81)
        Me.Controls.Add(Me.Button82)
        Me.Controls.Add(Me.Button59)
        Me.Controls.Add(Me.Button60)
        Me.Controls.Add(Me.Button61)
        Me.Controls.Add(Me.Button62)
        Me.Controls.Add(Me.Button63)
        Me.Controls.Add(Me.Button64)
        Me.Controls.Add(Me.Button65)
        Me.Controls.Add(Me.Button66)
        Me.Controls.Add(Me.Button67)
        Me.Controls.Add(Me.Button68)
        Me.Controls.Add(Me.Button69)
        Me.Controls.Add(Me.Button70)
        Me.Controls.Add(Me.Button71)
        Me.Controls.Add(Me.Button72)
        Me.Controls.Add(Me.Button73)
        Me.Controls.Add(Me.Button74)
        Me.Controls.Add(Me.Button75)
        Me.Controls.Add(Me.Button76)
        Me.Controls.Add(Me.Button77)
        Me.Controls.Add(Me.Button58)
        Me.Controls.Add(Me.Button57)
        Me.Controls.Add(Me.Button56)
        Me.Controls.Add(Me.Button55)
        Me.Controls.Add(Me.Button54)
        Me.Controls.Add(Me.Button53)
        Me.Controls.Add(Me.Button52)
        Me.Controls.Add(Me.Button51)
        Me.Controls.Add(Me.Button50)
        Me.Controls.Add(Me.Button49)
        Me.Controls.Add(Me.Button48)
        Me.Controls.Add(Me.Button47)
        Me.Controls.Add(Me.Button46)
        Me.Controls.Add(Me.Button45)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.Button38)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "Form6"
        Me.Text = "Form6"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button115 As Button
    Friend WithEvents Button114 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button113 As Button
    Friend WithEvents Button112 As Button
    Friend WithEvents Button111 As Button
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Button104 As Button
    Friend WithEvents Button105 As Button
    Friend WithEvents Button106 As Button
    Friend WithEvents Button107 As Button
    Friend WithEvents Button108 As Button
    Friend WithEvents Button109 As Button
    Friend WithEvents Button110 As Button
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button103 As Button
    Friend WithEvents Button102 As Button
    Friend WithEvents Button97 As Button
    Friend WithEvents Button98 As Button
    Friend WithEvents Button99 As Button
    Friend WithEvents Button100 As Button
    Friend WithEvents Button101 As Button
    Friend WithEvents Button92 As Button
    Friend WithEvents Button93 As Button
    Friend WithEvents Button94 As Button
    Friend WithEvents Button95 As Button
    Friend WithEvents Button96 As Button
    Friend WithEvents Button85 As Button
    Friend WithEvents Button86 As Button
    Friend WithEvents Button87 As Button
    Friend WithEvents Button88 As Button
    Friend WithEvents Button89 As Button
    Friend WithEvents Button90 As Button
    Friend WithEvents Button91 As Button
    Friend WithEvents Button83 As Button
    Friend WithEvents Button84 As Button
    Friend WithEvents Button78 As Button
    Friend WithEvents Button79 As Button
    Friend WithEvents Button80 As Button
    Friend WithEvents Button81 As Button
    Friend WithEvents Button82 As Button
    Friend WithEvents Button59 As Button
    Friend WithEvents Button60 As Button
    Friend WithEvents Button61 As Button
    Friend WithEvents Button62 As Button
    Friend WithEvents Button63 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents Button41 As Button
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents Button44 As Button
    Friend WithEvents Button45 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents Button47 As Button
    Friend WithEvents Button48 As Button
    Friend WithEvents Button49 As Button
    Friend WithEvents Button50 As Button
    Friend WithEvents Button51 As Button
    Friend WithEvents Button52 As Button
    Friend WithEvents Button53 As Button
    Friend WithEvents Button54 As Button
    Friend WithEvents Button55 As Button
    Friend WithEvents Button56 As Button
    Friend WithEvents Button57 As Button
    Friend WithEvents Button58 As Button
    Friend WithEvents Button64 As Button
    Friend WithEvents Button65 As Button
    Friend WithEvents Button66 As Button
    Friend WithEvents Button67 As Button
    Friend WithEvents Button68 As Button
    Friend WithEvents Button69 As Button
    Friend WithEvents Button70 As Button
    Friend WithEvents Button71 As Button
    Friend WithEvents Button72 As Button
    Friend WithEvents Button73 As Button
    Friend WithEvents Button74 As Button
    Friend WithEvents Button75 As Button
    Friend WithEvents Button76 As Button
    Friend WithEvents Button77 As Button
End Class

Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Button41 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1: 月～金 7時限 × 24クラスの時間割 (37列、27行)
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1548, 480)
        '
        'GroupBox1: 矩形選択の後に出る入力ボタン
        '
        Me.GroupBox1.Location = New System.Drawing.Point(100, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(132, 64)
        Me.GroupBox1.Text = ""
        Me.TextBox1.Location = New System.Drawing.Point(4, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(50, 19)
        Me.CheckBox1.Location = New System.Drawing.Point(58, 12)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(60, 19)
        Me.CheckBox1.Text = "固定"
        Me.Button1.Location = New System.Drawing.Point(4, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 23)
        Me.Button1.Text = "入力"
        Me.Button3.Location = New System.Drawing.Point(46, 36)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 23)
        Me.Button3.Text = "固定"
        Me.Button4.Location = New System.Drawing.Point(88, 36)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(40, 23)
        Me.Button4.Text = "解除"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 500)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox3.Text = "ファイル"
        Me.Button6.Location = New System.Drawing.Point(4, 16)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(110, 23)
        Me.Button6.Text = "時間割保存"
        Me.Button7.Location = New System.Drawing.Point(4, 41)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(110, 23)
        Me.Button7.Text = "時間割呼込"
        Me.Button11.Location = New System.Drawing.Point(4, 66)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(110, 23)
        Me.Button11.Text = "CSV呼込"
        Me.Button8.Location = New System.Drawing.Point(4, 91)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 23)
        Me.Button8.Text = "全消去"
        Me.Button33.Location = New System.Drawing.Point(4, 116)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(110, 23)
        Me.Button33.Text = "自動保存して終了"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(136, 500)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox2.Text = "基本データ"
        Me.Button15.Location = New System.Drawing.Point(4, 16)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(110, 23)
        Me.Button15.Text = "初期設定"
        Me.Button14.Location = New System.Drawing.Point(4, 41)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(110, 23)
        Me.Button14.Text = "1年教科担当"
        Me.Button18.Location = New System.Drawing.Point(4, 66)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(110, 23)
        Me.Button18.Text = "2年教科担当"
        Me.Button19.Location = New System.Drawing.Point(4, 91)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(110, 23)
        Me.Button19.Text = "3年教科担当"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(260, 500)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox4.Text = "入力・確認"
        Me.Button9.Location = New System.Drawing.Point(4, 16)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(110, 23)
        Me.Button9.Text = "入力チェック"
        Me.Button20.Location = New System.Drawing.Point(4, 41)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(110, 23)
        Me.Button20.Text = "教室・担当反映"
        Me.Button23.Location = New System.Drawing.Point(4, 66)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(110, 23)
        Me.Button23.Text = "重複確認"
        Me.Button29.Location = New System.Drawing.Point(4, 91)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(110, 23)
        Me.Button29.Text = "再計算"
        Me.Button26.Location = New System.Drawing.Point(4, 116)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(110, 23)
        Me.Button26.Text = "元に戻す"
        Me.CheckBox2.Location = New System.Drawing.Point(4, 141)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(110, 23)
        Me.CheckBox2.Text = "入力時に確認"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(384, 500)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox5.Text = "自動配置"
        Me.Button10.Location = New System.Drawing.Point(4, 16)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(110, 23)
        Me.Button10.Text = "自動配置"
        Me.Button35.Location = New System.Drawing.Point(4, 41)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(110, 23)
        Me.Button35.Text = "時数チェック"
        Me.Button36.Location = New System.Drawing.Point(4, 66)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(110, 23)
        Me.Button36.Text = "繰返し自動配置"
        Me.Button34.Location = New System.Drawing.Point(4, 91)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(110, 23)
        Me.Button34.Text = "個別処理"
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(508, 500)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(232, 170)
        Me.GroupBox7.Text = "表示"
        Me.Button12.Location = New System.Drawing.Point(4, 16)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(110, 23)
        Me.Button12.Text = "教室表"
        Me.Button13.Location = New System.Drawing.Point(4, 41)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(110, 23)
        Me.Button13.Text = "担当1表"
        Me.Button21.Location = New System.Drawing.Point(4, 66)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(110, 23)
        Me.Button21.Text = "担当2表"
        Me.Button16.Location = New System.Drawing.Point(4, 91)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(110, 23)
        Me.Button16.Text = "教師休み入力"
        Me.Button17.Location = New System.Drawing.Point(4, 116)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(110, 23)
        Me.Button17.Text = "教師時間割"
        Me.Button22.Location = New System.Drawing.Point(118, 16)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(110, 23)
        Me.Button22.Text = "教師時数"
        Me.Button27.Location = New System.Drawing.Point(118, 41)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(110, 23)
        Me.Button27.Text = "教師別表示"
        Me.Button28.Location = New System.Drawing.Point(118, 66)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(110, 23)
        Me.Button28.Text = "補助表示"
        Me.Button25.Location = New System.Drawing.Point(118, 91)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(110, 23)
        Me.Button25.Text = "教科時数集計"
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(746, 500)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox8.Text = "編集"
        Me.Button2.Location = New System.Drawing.Point(4, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 23)
        Me.Button2.Text = "科目パレット"
        Me.Button5.Location = New System.Drawing.Point(4, 41)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 23)
        Me.Button5.Text = "参考データ"
        Me.Button37.Location = New System.Drawing.Point(4, 66)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(110, 23)
        Me.Button37.Text = "時間割コピー"
        Me.Button39.Location = New System.Drawing.Point(4, 91)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(110, 23)
        Me.Button39.Text = "貼り付け"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(870, 500)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(118, 170)
        Me.GroupBox6.Text = "印刷・Excel"
        Me.Button30.Location = New System.Drawing.Point(4, 16)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(110, 23)
        Me.Button30.Text = "Excel印刷出力"
        Me.Button31.Location = New System.Drawing.Point(4, 41)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(110, 23)
        Me.Button31.Text = "印刷データ保存"
        Me.Button32.Location = New System.Drawing.Point(4, 66)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(110, 23)
        Me.Button32.Text = "印刷Excelを開く"
        Me.Button24.Location = New System.Drawing.Point(4, 91)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(110, 23)
        Me.Button24.Text = "VB変換用"
        Me.Button38.Location = New System.Drawing.Point(4, 116)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(110, 23)
        Me.Button38.Text = "手動自動作成"
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(994, 500)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(192, 170)
        Me.GroupBox9.Text = "教師優先重複解消"
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 12)
        Me.Label1.Text = "上位教師数"
        Me.TextBox2.Location = New System.Drawing.Point(110, 18)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 19)
        Me.TextBox2.Text = "5"
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 12)
        Me.Label2.Text = "許容増加数"
        Me.TextBox5.Location = New System.Drawing.Point(110, 43)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 19)
        Me.TextBox5.Text = "2"
        Me.Button40.Location = New System.Drawing.Point(6, 68)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(110, 23)
        Me.Button40.Text = "実行"
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(1192, 500)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(192, 170)
        Me.GroupBox10.Text = "教師優先重複解消2"
        Me.Label3.Location = New System.Drawing.Point(6, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 12)
        Me.Label3.Text = "回数"
        Me.TextBox3.Location = New System.Drawing.Point(110, 18)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 19)
        Me.TextBox3.Text = "10"
        Me.Label4.Location = New System.Drawing.Point(6, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 12)
        Me.Label4.Text = "上位教師数"
        Me.TextBox4.Location = New System.Drawing.Point(110, 43)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(60, 19)
        Me.TextBox4.Text = "5"
        Me.Label5.Location = New System.Drawing.Point(6, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 12)
        Me.Label5.Text = "許容増加数"
        Me.TextBox6.Location = New System.Drawing.Point(110, 68)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(60, 19)
        Me.TextBox6.Text = "2"
        Me.CheckBox3.Location = New System.Drawing.Point(6, 93)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(160, 19)
        Me.CheckBox3.Text = "ランダム順"
        Me.Button41.Location = New System.Drawing.Point(6, 118)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(110, 23)
        Me.Button41.Text = "実行"
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.Button11)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.Button33)
        Me.GroupBox2.Controls.Add(Me.Button15)
        Me.GroupBox2.Controls.Add(Me.Button14)
        Me.GroupBox2.Controls.Add(Me.Button18)
        Me.GroupBox2.Controls.Add(Me.Button19)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.Button20)
        Me.GroupBox4.Controls.Add(Me.Button23)
        Me.GroupBox4.Controls.Add(Me.Button29)
        Me.GroupBox4.Controls.Add(Me.Button26)
        Me.GroupBox4.Controls.Add(Me.CheckBox2)
        Me.GroupBox5.Controls.Add(Me.Button10)
        Me.GroupBox5.Controls.Add(Me.Button35)
        Me.GroupBox5.Controls.Add(Me.Button36)
        Me.GroupBox5.Controls.Add(Me.Button34)
        Me.GroupBox7.Controls.Add(Me.Button12)
        Me.GroupBox7.Controls.Add(Me.Button13)
        Me.GroupBox7.Controls.Add(Me.Button21)
        Me.GroupBox7.Controls.Add(Me.Button16)
        Me.GroupBox7.Controls.Add(Me.Button17)
        Me.GroupBox7.Controls.Add(Me.Button22)
        Me.GroupBox7.Controls.Add(Me.Button27)
        Me.GroupBox7.Controls.Add(Me.Button28)
        Me.GroupBox7.Controls.Add(Me.Button25)
        Me.GroupBox8.Controls.Add(Me.Button2)
        Me.GroupBox8.Controls.Add(Me.Button5)
        Me.GroupBox8.Controls.Add(Me.Button37)
        Me.GroupBox8.Controls.Add(Me.Button39)
        Me.GroupBox6.Controls.Add(Me.Button30)
        Me.GroupBox6.Controls.Add(Me.Button31)
        Me.GroupBox6.Controls.Add(Me.Button32)
        Me.GroupBox6.Controls.Add(Me.Button24)
        Me.GroupBox6.Controls.Add(Me.Button38)
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.Controls.Add(Me.TextBox2)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.TextBox5)
        Me.GroupBox9.Controls.Add(Me.Button40)
        Me.GroupBox10.Controls.Add(Me.Label3)
        Me.GroupBox10.Controls.Add(Me.TextBox3)
        Me.GroupBox10.Controls.Add(Me.Label4)
        Me.GroupBox10.Controls.Add(Me.TextBox4)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.TextBox6)
        Me.GroupBox10.Controls.Add(Me.CheckBox3)
        Me.GroupBox10.Controls.Add(Me.Button41)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1572, 680)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "Form1"
        Me.Text = "時間割作成"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub




    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button41 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CheckBox3 As CheckBox
End Class

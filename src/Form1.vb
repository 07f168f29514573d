' Holds the shared state of a timetable-editing form. Fixed-size arrays indexed by cell, class and
' teacher record subjects, colours, hours, absences and teacher assignments, alongside counters,
' print scale factors, swap coordinates and mode flags. Nearly every field is Public, so these
' members act as a common store that any code holding the form instance can read and write. The
' constructor only calls InitializeComponent, so filling the arrays has to happen elsewhere.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '7/20
    Private dataTable = New DataTable

    '外部設定
    Public cellcolor(36, 25) As Integer '色情報
    ''' <summary>
    ''' VB array bounds are inclusive, so each (36, 25) array holds 37 by 26 elements. All per-cell
    ''' arrays share that first dimension of 0..36.
    ''' </summary>
    Public cellsubject(36, 25) As String '教科情報
    Public cellvalue(36, 25) As String '時間数情報
    ''' <summary>
    ''' The second dimension, 0..58, matches teachername(58), so one index can address the same
    ''' teacher across the teacher-indexed arrays.
    ''' </summary>
    Public cellabsence(36, 58) As String '教員不在
    Public cellteacher(36, 58) As String '先生名前
    Public cellteach1(36, 25) As String '先生1 or 渡りの中
    Public cellteach2(36, 25) As String '科目2 渡りの外
    Public cellplace(36, 25) As String '先生1 or 渡りの中
    ''' <summary>
    ''' 59 entries, indices 0..58, the same range every per-teacher array here uses.
    ''' </summary>
    Public teachername(58) As String '先生の名前の一覧
    ''' <summary>
    ''' Indices 0..24 give 25 names, one fewer than the 0..25 second dimension of the per-cell
    ''' arrays above.
    ''' </summary>
    Public classname(24) As String 'クラス名称の定義
    Public teacherhours(58) As Integer '各先生の授業時間数
    Public teacherhoursnum(58) As Integer '各先生の授業時間数の固有ナンバー
    Public cellteacherpieces(36, 58) As Integer 'セルに入っている先生の数
    Public cellteacherpiecescolor(36, 58) As Integer 'セルに入っている先生のタイプ
    Public cellteachersubject(36, 58) As String 'セルに入っている先生の授業名
    Public cellabsencenum(58) As Integer '先生の不在時間数
    Public teacherweeksum(58) As Integer '先生の週数
    Public teacherranksort(58) As Integer '先生優先度のソート
    Public teacherrankpart(58) As Integer '先生優先度のパート入り番号
    Public teacherrankplus(58) As Integer '先生優先度プラス部分
    Public teachersumrank(58) As String '先生優先度下のランク表示
    Public teachersumdata(48, 35) As String '先生集計データ格納
    Public bcontd(6) As String '学年のクラス数
    Public kyouka(20) As String '教科
    ''' <summary>
    ''' The third index runs 0..4, giving five slots per entry, of which only the first three are
    ''' labelled.
    ''' </summary>
    Public grade1(8, 28, 4) As String ' 0:クラス  1:科目   2:先生
    Public grade2(8, 28, 4) As String ' 0:クラス  1:科目   2:先生
    Public grade3(8, 28, 4) As String ' 0:クラス  1:科目   2:先生

    Public num As Integer '1年の先生の数
    Public num1 As Integer '2年の先生の数
    Public num2 As Integer '3年の先生の数
    Public num3 As Integer '計の先生数

    Public cnum As Integer '一年のセル数
    Public cnum1 As Integer '二年のセル数
    Public cnum2 As Integer '三年のセル数
    Public cnum3 As Integer '通算のセル数

    Public subjectorigin(12) As String '最初の教科担当
    Public subjectchange(12) As String '変更後の科目担当
    ''' <summary>
    ''' 22 by 25 elements; cudata below reuses these two dimensions behind a leading index of 0..50.
    ''' </summary>
    Public kyoukanum(21, 24) As Integer '科目の時間数 0:0年1組 1:理科
    Public chjk As Integer 'チェックの時に使う変数
    Public chjkk As Integer 'チェックの時に使う変数
    Public checkjikan(10) As String '時間割数のチェック

    ''' <summary>
    ''' Single-precision factors, so print scaling can be fractional.
    ''' </summary>
    Public phtd As Single '印刷の時の縦方向の倍率
    Public phsd As Single '印刷の時の横方向の倍率

    ''' <summary>
    ''' co1/ro1 and co2/ro2 form a source and destination pair of cell coordinates.
    ''' </summary>
    Public co1 As Integer '変更前のX軸 先生入れ替え用
    Public ro1 As Integer '変更前のY軸 先生入れ替え用
    Public co2 As Integer '変更後のX軸 先生入れ替え用
    Public ro2 As Integer '変更後のY軸 先生入れ替え用

    Public atai1 As Integer 'シュミレーション値
    Public atai2 As Integer 'シュミレーション値
    Public atai3 As Integer 'シュミレーション値
    Public atai4 As Integer 'シュミレーション値
    Public atai5 As Integer 'シュミレーション値
    Public atai6 As Integer 'シュミレーション値
    Public mode As Integer '1、は時間割、3は先生数集計、4は教科数の集計
    Public modej As Integer 'フォームロードの判定 0:初期 1:ロード中
    Public linecolor As Integer '色線の位置 28:1年 58:2年 85:3年
    Public linecolor2 As Integer '色線の位置 110:色 140:入れ替え
    Public fosi As Integer '文字の大きさ
    Public imageedit As String '編集中のイメージの名称

    Private cellkosu As Integer
    Private gtop As Integer
    Private gleft As Integer
    Private yobiok As Boolean
    Private form4check As Boolean
    Private form5check As Boolean
    Private form6check As Boolean

    Private misscheck As Boolean 'チェックの重複を防ぐ
    Public misscheck1 As Boolean
    ''' <summary>
    ''' temp1 and temp2 have the same shape and element types as cellsubject and cellcolor. A cell's
    ''' string and colour entries can therefore be held at identical indices.
    ''' </summary>
    Private temp1(36, 25) As String 'セットを解除するためのバックアップ
    Private temp2(36, 25) As Integer 'セットを解除するためのバックアップ
    Private tempok As Boolean ' テンポラリー

    Public cudata(50, 21, 24) As Integer
    ''' <summary>
    ''' The last index runs 0..3, giving three grade slots plus a total in slot 3.
    ''' </summary>
    Public yearnum(16, 3) As Integer 'classnum,TBnum,グレード(0:1年 1:二年 2:三年 3: 総計、TBnumカセット番号

    Public yobiokf4 As Boolean
    Public yobiokf5 As Boolean
    Public yobiokf6 As Boolean

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As WithEvents fields, any handler with a Handles clause on one of these controls is attached
    ''' when an object is assigned to the field. It is detached when the field is reassigned.
    ''' </summary>
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button11 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button19 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button31 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Button26 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Button30 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Button33 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents GroupBox10 As GroupBox

    ''' <summary>
    ''' Declaring Sub New here means the compiler supplies no default constructor. This call is
    ''' therefore the only place InitializeComponent runs for the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel13 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel15 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel17 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel18 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel16 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel23 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pctSource = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.ListBox6 = New System.Windows.Forms.ListBox()
        Me.ListBox8 = New System.Windows.Forms.ListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ファイルFToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存設定OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了EToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.オンラインヘルプOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.オンラインマニュアルMToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EvvonixV40についてMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.マーくんVer44についてAToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ライセンスキーについてLToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了EToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ライセンスキーについてLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.Process1 = New System.Diagnostics.Process()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 198)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(300, 20)
        Me.CheckBox1.Text = "黒の濃度とマーク判定を自動で決める"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem6, Me.ヘルプHToolStripMenuItem4})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1200, 24)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(600, 18)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(20, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(600, 18)
        Me.Label17.Text = "正解画像の読込、配点、採点の順に進めます。"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.LinkLabel3)
        Me.GroupBox11.Controls.Add(Me.LinkLabel5)
        Me.GroupBox11.Controls.Add(Me.LinkLabel13)
        Me.GroupBox11.Controls.Add(Me.LinkLabel1)
        Me.GroupBox11.Location = New System.Drawing.Point(20, 95)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(300, 160)
        Me.GroupBox11.Text = "1. 正解と配点"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(15, 28)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel1.Text = "正解画像の読込"
        '
        'LinkLabel13
        '
        Me.LinkLabel13.Enabled = False
        Me.LinkLabel13.AutoSize = True
        Me.LinkLabel13.Location = New System.Drawing.Point(15, 58)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel13.Text = "配点の設定"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Enabled = False
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(15, 88)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel5.Text = "正解・配点データの保存"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(15, 118)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel3.Text = "正解・配点データの読込"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.LinkLabel8)
        Me.GroupBox12.Controls.Add(Me.LinkLabel18)
        Me.GroupBox12.Controls.Add(Me.LinkLabel17)
        Me.GroupBox12.Controls.Add(Me.LinkLabel15)
        Me.GroupBox12.Location = New System.Drawing.Point(20, 270)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(300, 160)
        Me.GroupBox12.Text = "2. 採点と結果"
        '
        'LinkLabel15
        '
        Me.LinkLabel15.Enabled = False
        Me.LinkLabel15.AutoSize = True
        Me.LinkLabel15.Location = New System.Drawing.Point(15, 28)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel15.Text = "採点"
        '
        'LinkLabel17
        '
        Me.LinkLabel17.Enabled = False
        Me.LinkLabel17.AutoSize = True
        Me.LinkLabel17.Location = New System.Drawing.Point(15, 58)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel17.Text = "採点画像の表示・印刷"
        '
        'LinkLabel18
        '
        Me.LinkLabel18.Enabled = False
        Me.LinkLabel18.AutoSize = True
        Me.LinkLabel18.Location = New System.Drawing.Point(15, 88)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel18.Text = "採点結果の表"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Visible = False
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(15, 118)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(260, 18)
        Me.LinkLabel8.Text = "読み取れなかった答案"
        '
        'LinkLabel16
        '
        Me.LinkLabel16.AutoSize = True
        Me.LinkLabel16.Location = New System.Drawing.Point(20, 450)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(200, 18)
        Me.LinkLabel16.Text = "その他の設定"
        '
        'LinkLabel12
        '
        Me.LinkLabel12.AutoSize = True
        Me.LinkLabel12.Location = New System.Drawing.Point(20, 480)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(200, 18)
        Me.LinkLabel12.Text = "終了"
        '
        'LinkLabel22
        '
        Me.LinkLabel22.AutoSize = True
        Me.LinkLabel22.Location = New System.Drawing.Point(20, 520)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Size = New System.Drawing.Size(250, 18)
        Me.LinkLabel22.Text = "ヘルプ（設定）"
        '
        'LinkLabel23
        '
        Me.LinkLabel23.AutoSize = True
        Me.LinkLabel23.Location = New System.Drawing.Point(20, 550)
        Me.LinkLabel23.Name = "LinkLabel23"
        Me.LinkLabel23.Size = New System.Drawing.Size(250, 18)
        Me.LinkLabel23.Text = "ヘルプ（採点）"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(340, 95)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(300, 200)
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(650, 95)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(150, 200)
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Button13)
        Me.GroupBox15.Controls.Add(Me.ListBox3)
        Me.GroupBox15.Visible = False
        Me.GroupBox15.Location = New System.Drawing.Point(340, 310)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(420, 230)
        Me.GroupBox15.Text = "読み取れなかった答案"
        '
        'ListBox3
        '
        Me.ListBox3.HorizontalScrollbar = True
        Me.ListBox3.Location = New System.Drawing.Point(10, 22)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(400, 160)
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(320, 190)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(90, 28)
        Me.Button13.Text = "閉じる"
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(850, 30)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(330, 30)
        Me.Label21.Text = "試用版です（採点・表示は合計10枚まで）"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(850, 48)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(200, 18)
        Me.LinkLabel2.Text = "ライセンスキーの入力"
        '
        'Label25
        '
        Me.Label25.Visible = False
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(850, 76)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(200, 18)
        Me.Label25.Text = "画像の傾きを補正しています…"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Visible = False
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 30)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(800, 20)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.pctSource)
        Me.Panel1.Visible = False
        Me.Panel1.Location = New System.Drawing.Point(5, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 600)
        '
        'pctSource
        '
        Me.pctSource.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSource.Visible = False
        Me.pctSource.Location = New System.Drawing.Point(0, 0)
        Me.pctSource.Name = "pctSource"
        Me.pctSource.Size = New System.Drawing.Size(783, 583)
        '
        'PictureBox2
        '
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.Visible = False
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(783, 583)
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(783, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 583)
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(5, 637)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(783, 17)
        '
        'Button10
        '
        Me.Button10.Visible = False
        Me.Button10.Location = New System.Drawing.Point(5, 700)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(100, 30)
        Me.Button10.Text = "中断"
        '
        'Label28
        '
        Me.Label28.Visible = False
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(120, 706)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(300, 18)
        Me.Label28.Text = "採点結果を保存しています…"
        '
        'PictureBox3
        '
        Me.PictureBox3.Visible = False
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(1, 1)
        '
        'PictureBox4
        '
        Me.PictureBox4.Visible = False
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(1, 1)
        '
        'ListBox2
        '
        Me.ListBox2.Visible = False
        Me.ListBox2.Location = New System.Drawing.Point(0, 0)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(120, 95)
        '
        'ListBox4
        '
        Me.ListBox4.Visible = False
        Me.ListBox4.Location = New System.Drawing.Point(0, 0)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(120, 95)
        '
        'ListBox5
        '
        Me.ListBox5.Visible = False
        Me.ListBox5.Location = New System.Drawing.Point(0, 0)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(120, 95)
        '
        'ListBox6
        '
        Me.ListBox6.Visible = False
        Me.ListBox6.Location = New System.Drawing.Point(0, 0)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(120, 95)
        '
        'ListBox8
        '
        Me.ListBox8.Visible = False
        Me.ListBox8.Location = New System.Drawing.Point(0, 0)
        Me.ListBox8.Name = "ListBox8"
        Me.ListBox8.Size = New System.Drawing.Size(120, 95)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Visible = False
        Me.TabControl1.Enabled = False
        Me.TabControl1.Location = New System.Drawing.Point(830, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(350, 750)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.Label40)
        Me.TabPage1.Controls.Add(Me.Label39)
        Me.TabPage1.Controls.Add(Me.TrackBar1)
        Me.TabPage1.Controls.Add(Me.TextBox7)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "読取り設定"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.GroupBox14)
        Me.TabPage2.Controls.Add(Me.LinkLabel6)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.TextBox10)
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "保存設定"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBox3)
        Me.GroupBox7.Controls.Add(Me.LinkLabel4)
        Me.GroupBox7.Controls.Add(Me.ComboBox1)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(325, 75)
        Me.GroupBox7.Text = "用紙"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 18)
        Me.Label27.Text = "用紙の種類"
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"A4用 (74×33)", "B5用 (59×30)", "A5用 (50×23)", "A4縦用 (36×33)"})
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(85, 18)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(200, 20)
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(295, 22)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(20, 18)
        Me.LinkLabel4.Text = "?"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 48)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(250, 20)
        Me.CheckBox3.Text = "用紙の種類を自動で判定する"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox13)
        Me.GroupBox3.Controls.Add(Me.TextBox12)
        Me.GroupBox3.Controls.Add(Me.TextBox8)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.TextBox9)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(325, 50)
        Me.GroupBox3.Text = "表の大きさ"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(30, 18)
        Me.Label18.Text = "列数"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(45, 19)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(40, 19)
        Me.TextBox9.Text = "74"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(100, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 18)
        Me.Label19.Text = "行数"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(137, 19)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(40, 19)
        Me.TextBox8.Text = "33"
        '
        'TextBox12
        '
        Me.TextBox12.Visible = False
        Me.TextBox12.Location = New System.Drawing.Point(200, 19)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(40, 19)
        Me.TextBox12.Text = "74"
        '
        'TextBox13
        '
        Me.TextBox13.Visible = False
        Me.TextBox13.Location = New System.Drawing.Point(250, 19)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(40, 19)
        Me.TextBox13.Text = "33"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.Text = "上の余白(%)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(100, 143)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 19)
        Me.TextBox1.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.Text = "下の余白(%)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(262, 143)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(40, 19)
        Me.TextBox2.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.Text = "左の余白(%)"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(100, 169)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(40, 19)
        Me.TextBox3.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.Text = "右の余白(%)"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(262, 169)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(40, 19)
        Me.TextBox4.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 226)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 18)
        Me.Label5.Text = "マーク判定(%)"
        '
        'TextBox5
        '
        Me.TextBox5.Enabled = False
        Me.TextBox5.Location = New System.Drawing.Point(140, 223)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(40, 19)
        Me.TextBox5.Text = "50"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 252)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(130, 18)
        Me.Label24.Text = "黒の濃度(%)"
        '
        'TextBox6
        '
        Me.TextBox6.Enabled = False
        Me.TextBox6.Location = New System.Drawing.Point(140, 249)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(40, 19)
        Me.TextBox6.Text = "50"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 278)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(130, 18)
        Me.Label20.Text = "読取りの細かさ"
        '
        'TextBox7
        '
        Me.TextBox7.Enabled = False
        Me.TextBox7.Location = New System.Drawing.Point(140, 275)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(40, 19)
        Me.TextBox7.Text = "100"
        '
        'TrackBar1
        '
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.Value = 50
        Me.TrackBar1.Location = New System.Drawing.Point(6, 302)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(325, 45)
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(8, 350)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(100, 18)
        Me.Label39.Text = "白"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(170, 350)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(100, 18)
        Me.Label40.Text = "黒"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(6, 372)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(262, 130)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton12)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 508)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(325, 95)
        Me.GroupBox1.Text = "傾きの補正"
        '
        'RadioButton12
        '
        Me.RadioButton12.Checked = True
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(250, 20)
        Me.RadioButton12.Text = "自動で補正する"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(10, 44)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(250, 20)
        Me.RadioButton2.Text = "確認してから補正する"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(10, 68)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(250, 20)
        Me.RadioButton1.Text = "補正しない"
        '
        'ListBox1
        '
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(6, 610)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(325, 70)
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(6, 686)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 28)
        Me.Button1.Text = "正解画像の再読込"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(240, 686)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 28)
        Me.Button2.Text = "閉じる"
        '
        'TextBox10
        '
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Location = New System.Drawing.Point(6, 10)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(325, 19)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(6, 34)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 28)
        Me.Button5.Text = "保存場所の変更"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(122, 34)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 28)
        Me.Button3.Text = "フォルダーを開く"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(240, 40)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(90, 18)
        Me.LinkLabel6.Text = "保存先を開く"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.CheckBox2)
        Me.GroupBox14.Controls.Add(Me.CheckBox4)
        Me.GroupBox14.Controls.Add(Me.ComboBox2)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 68)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(325, 95)
        Me.GroupBox14.Text = "用紙"
        '
        'ComboBox2
        '
        Me.ComboBox2.Items.AddRange(New Object() {"A4用 (74×33)", "B5用 (59×30)", "A5用 (50×23)", "A4縦用 (36×33)"})
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(10, 20)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(200, 20)
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(10, 46)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(300, 20)
        Me.CheckBox4.Text = "用紙の種類を自動で判定する"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 70)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(300, 20)
        Me.CheckBox2.Text = "起動時に保存場所の画面を出さない"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.RadioButton15)
        Me.GroupBox9.Controls.Add(Me.RadioButton18)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 170)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox9.Text = "採点した画像の保存"
        '
        'RadioButton18
        '
        Me.RadioButton18.Checked = True
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton18.Text = "保存する"
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton15.Text = "保存しない"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 222)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox2.Text = "○×の記入"
        '
        'RadioButton6
        '
        Me.RadioButton6.Checked = True
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton6.Text = "記入する"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton5.Text = "記入しない"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton20)
        Me.GroupBox4.Controls.Add(Me.RadioButton21)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 274)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox4.Text = "得点の記入"
        '
        'RadioButton21
        '
        Me.RadioButton21.Checked = True
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton21.Text = "記入する"
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton20.Text = "記入しない"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton10)
        Me.GroupBox5.Controls.Add(Me.RadioButton11)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 326)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox5.Text = "正解の欄を枠で囲む"
        '
        'RadioButton11
        '
        Me.RadioButton11.Checked = True
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton11.Text = "囲む"
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton10.Text = "囲まない"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton14)
        Me.GroupBox6.Controls.Add(Me.RadioButton13)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 378)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox6.Text = "読み取ったマークを枠で囲む"
        '
        'RadioButton13
        '
        Me.RadioButton13.Checked = True
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton13.Text = "囲む"
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton14.Text = "囲まない"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RadioButton17)
        Me.GroupBox8.Controls.Add(Me.RadioButton16)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 430)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox8.Text = "読み取れない答案"
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton16.Text = "そのつど知らせる"
        '
        'RadioButton17
        '
        Me.RadioButton17.Checked = True
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton17.Text = "知らせない"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RadioButton23)
        Me.GroupBox10.Controls.Add(Me.RadioButton19)
        Me.GroupBox10.Controls.Add(Me.RadioButton9)
        Me.GroupBox10.Controls.Add(Me.RadioButton7)
        Me.GroupBox10.Controls.Add(Me.RadioButton8)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 482)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(325, 48)
        Me.GroupBox10.Text = "大きな画像"
        '
        'RadioButton8
        '
        Me.RadioButton8.Checked = True
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton8.Text = "幅2000pxまで縮小する"
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(170, 20)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton7.Text = "縮小しない"
        '
        'RadioButton9
        '
        Me.RadioButton9.Visible = False
        Me.RadioButton9.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(10, 10)
        '
        'RadioButton19
        '
        Me.RadioButton19.Visible = False
        Me.RadioButton19.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(10, 10)
        '
        'RadioButton23
        '
        Me.RadioButton23.Visible = False
        Me.RadioButton23.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(10, 10)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(240, 538)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 28)
        Me.Button4.Text = "閉じる"
        '
        'ファイルFToolStripMenuItem6
        '
        Me.ファイルFToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.保存設定OToolStripMenuItem, Me.ToolStripSeparator4, Me.終了EToolStripMenuItem6})
        Me.ファイルFToolStripMenuItem6.Name = "ファイルFToolStripMenuItem6"
        Me.ファイルFToolStripMenuItem6.Text = "ファイル(&F)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "正解・配点データの保存(&S)"
        '
        '保存設定OToolStripMenuItem
        '
        Me.保存設定OToolStripMenuItem.Name = "保存設定OToolStripMenuItem"
        Me.保存設定OToolStripMenuItem.Text = "保存設定(&O)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        '終了EToolStripMenuItem6
        '
        Me.終了EToolStripMenuItem6.Name = "終了EToolStripMenuItem6"
        Me.終了EToolStripMenuItem6.Text = "終了(&E)"
        '
        'ヘルプHToolStripMenuItem4
        '
        Me.ヘルプHToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.オンラインヘルプOToolStripMenuItem, Me.オンラインマニュアルMToolStripMenuItem2, Me.ToolStripSeparator5, Me.EvvonixV40についてMToolStripMenuItem, Me.マーくんVer44についてAToolStripMenuItem2, Me.ToolStripSeparator7, Me.ライセンスキーについてLToolStripMenuItem3})
        Me.ヘルプHToolStripMenuItem4.Name = "ヘルプHToolStripMenuItem4"
        Me.ヘルプHToolStripMenuItem4.Text = "ヘルプ(&H)"
        '
        'オンラインヘルプOToolStripMenuItem
        '
        Me.オンラインヘルプOToolStripMenuItem.Name = "オンラインヘルプOToolStripMenuItem"
        Me.オンラインヘルプOToolStripMenuItem.Text = "オンラインヘルプ(&O)"
        '
        'オンラインマニュアルMToolStripMenuItem2
        '
        Me.オンラインマニュアルMToolStripMenuItem2.Name = "オンラインマニュアルMToolStripMenuItem2"
        Me.オンラインマニュアルMToolStripMenuItem2.Text = "オンラインマニュアル(&M)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'EvvonixV40についてMToolStripMenuItem
        '
        Me.EvvonixV40についてMToolStripMenuItem.Name = "EvvonixV40についてMToolStripMenuItem"
        Me.EvvonixV40についてMToolStripMenuItem.Text = "ご使用にあたって(&U)"
        '
        'マーくんVer44についてAToolStripMenuItem2
        '
        Me.マーくんVer44についてAToolStripMenuItem2.Name = "マーくんVer44についてAToolStripMenuItem2"
        Me.マーくんVer44についてAToolStripMenuItem2.Text = "バージョン情報(&A)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'ライセンスキーについてLToolStripMenuItem3
        '
        Me.ライセンスキーについてLToolStripMenuItem3.Name = "ライセンスキーについてLToolStripMenuItem3"
        Me.ライセンスキーについてLToolStripMenuItem3.Text = "ライセンスキーについて(&L)"
        '
        '終了EToolStripMenuItem
        '
        Me.終了EToolStripMenuItem.Name = "終了EToolStripMenuItem"
        Me.終了EToolStripMenuItem.Text = "終了(&E)"
        '
        '終了EToolStripMenuItem1
        '
        Me.終了EToolStripMenuItem1.Name = "終了EToolStripMenuItem1"
        Me.終了EToolStripMenuItem1.Text = "終了(&E)"
        '
        'ライセンスキーについてLToolStripMenuItem
        '
        Me.ライセンスキーについてLToolStripMenuItem.Name = "ライセンスキーについてLToolStripMenuItem"
        Me.ライセンスキーについてLToolStripMenuItem.Text = "ライセンスキーについて(&L)"
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "画像ファイル(*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff;*.pdf;*.zip)|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff;*.pdf;*.zip|すべてのファイル(*.*)|*.*"
        Me.dlgOpen.RestoreDirectory = True
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1184, 761)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ListBox8)
        Me.Controls.Add(Me.ListBox6)
        Me.Controls.Add(Me.ListBox5)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.LinkLabel23)
        Me.Controls.Add(Me.LinkLabel22)
        Me.Controls.Add(Me.LinkLabel12)
        Me.Controls.Add(Me.LinkLabel16)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "マークシート採点"
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControl1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ライセンスキーについてLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ファイルFToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnrainnherupuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーくんVer44についてToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オンラインマニュアルMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents マーくんVer44についてAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ライセンスキーについてLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ファイルFToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オンラインマニュアルMToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーくんVer44についてAToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ライセンスキーについてLToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オンラインマニュアルMToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーくんVer44についてAToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ライセンスキーについてLToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel17 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel18 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel16 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel12 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel22 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel23 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存設定OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オンラインヘルプOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EvvonixV40についてMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Process1 As System.Diagnostics.Process
End Class

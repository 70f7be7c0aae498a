' Reads a model-answer mark-sheet image and turns it into per-row mark strings. get_def_black
' samples pixel brightness to set the black threshold def_black and fills the col_balance
' histogram, which DrawPage paints into PictureBox1. chk_line compares single pixels against
' def_black. chk_seikai walks every row through chk_gyou and cell_chk, saves JPEG copies of the
' image before and after reading, and then opens Dialog3 to choose the next step. The remaining
' routines handle the read and discard menus, tilt correction, downscaling wide images, layout on
' resize, and shutdown, all sharing bmp, seikaifilenam, parameter and the threshold fields.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set on get_def_black's automatic path as the average brightness of 80 sampled pixels; for
    ''' example, a sample total of 18000 gives 225.
    ''' </summary>
    Public def_white As Integer       '用紙の｢白｣の平均明度
    ''' <summary>
    ''' get_def_black indexes this by average RGB brightness from 0 to col_count, so it must hold at
    ''' least 256 entries before that call.
    ''' </summary>
    Dim col_balance As Double()     '各明度ヒストグラムビット枚数
    ''' <summary>
    ''' Copied from CheckBox1 at the start of every get_def_black call; it chooses between measuring
    ''' the image and using the TextBox6 percentage.
    ''' </summary>
    Dim auto_black_ok As Boolean    '正解画像読込みを自動処理する
    ''' <summary>
    ''' open_seikai copies this back into dlgOpen.Filter so the dialog reopens with the earlier
    ''' filter.
    ''' </summary>
    Dim org_f_0 As String           '正解画像読込みフォルダ情報保存域
    Dim org_f_1 As String           '正解画像読込みファイル名情報保存域
    ''' <summary>
    ''' Highest brightness value; loops run from 0 to col_count inclusive, which covers 256 levels.
    ''' </summary>
    Const col_count As Integer = 255                '印刷濃度列
    ''' <summary>
    ''' chk_gyou appends this once for every cell that cell_chk reports as unmarked.
    ''' </summary>
    Dim blank_code As String                        '未記入セルの出力文字
    ''' <summary>
    ''' chk_line clears this on entry and sets it only when reading the pixel raises an error.
    ''' </summary>
    Dim chk_line_err_flg As Boolean                 'chk_lineグローバル化用フラグ
    ''' <summary>
    ''' Set True at the start of open_seikai and cleared when the user keeps the old data or a
    ''' reload leaves seikaifilenam empty; read_sheet stops when it is False.
    ''' </summary>
    Dim open_seika_flg As Boolean                   '正解データ読み込みが正常終了するとtrue

    ''' <summary>
    ''' Takes the window handle as an Integer, so chk_seikai passes Me.Handle.ToInt32().
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its Value is a percentage that places def_black between the darkest measured pixel (0) and
    ''' def_white (100).
    ''' </summary>
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label25 As System.Windows.Forms.Label

    '下限黒基準値確定
    Private Function get_def_black() As Integer
        '基準濃度を確定   def_blackに不透明度値を入力します。
        Dim xx As Integer   '列
        Dim hh As Integer   '行
        Dim rr As Double    '赤色成分輝度
        Dim gg As Double    '緑色成分輝度
        Dim bb As Double    '青色成分輝度
        Dim c As Color
        '   白色最薄濃度)確定  灰色列を精査し、白色を捜す。
        Dim bk_bomon As Integer '黒色検出ライン
        Dim y_bomon As Integer '横線上の計算点座標
        Dim total As Double     '不透明度指定による黒基準値
        Dim min_bk As Double    '走査中の最小明度

        '白検出に使った暫定黒基本値
        Dim tmp_bk As Integer
        Dim tmp_seilst(200) As Integer '数値データ一次置き場
        Dim hi As Integer       'ソートに使う添字
        Dim hk As Integer       'ソート用一時データ置き場
        Dim ii As Integer       'ソート用終点添字

        ''正解指定が無ければリターンする
        If seikaifilenam = "" Then
            Exit Function
        End If

        ' A runtime error, such as GetPixel outside the bitmap, jumps to err_ and skips both the
        ' return assignment and the histogram refresh.
        On Error GoTo err_

        If CheckBox1.Checked = True Then    '正解画像読込みを完全自動化するなら
            auto_black_ok = True
        Else
            auto_black_ok = False
        End If

        ''バランスデータを初期化
        For ii = 0 To col_count
            col_balance(ii) = 0
        Next ii

        If auto_black_ok = True Then
            '黒基準空色白基準作成
            '白基本値
            '灰色帯を計測し白点を確定する
            'y倍率確定
            For ii = 1 To 200
                tmp_seilst(ii) = 0
            Next

            ' Takes 100 samples along one row: x = (k+2)*Width/108, so a 1080-wide image gives x =
            ' 30 for k=1 and x = 1020 for k=100. The row is Height*(0.008 + TextBox1/100); with
            ' Height 1500 and TextBox1 = 2 that is row 42.
            For bk_bomon = 1 To 100
                xx = (bk_bomon + 2) * bmp.Width / 108
                hh = Int(0.5 + (bmp.Height * (0.008 + 0.01 * Val(TextBox1.Text))))

                c = bmp.GetPixel(xx, hh)
                rr = Int(c.R)
                bb = Int(c.B)
                gg = Int(c.G)
                tmp_bk = Int((rr + gg + bb) / 3)
                tmp_seilst(bk_bomon) = tmp_bk
            Next

            ' Takes 100 more samples down a column near the left edge, at y = (k+2)*Height/108
            ' shifted down by the TextBox1 percentage, and stores them in slots 101 to 200.
            For bk_bomon = 1 To 100
                xx = Int(0.5 + (0.009 * pctSource.Width))
                hh = (bk_bomon + 2) * bmp.Height / 108 + bmp.Height * 0.01 * Val(TextBox1.Text)
                c = bmp.GetPixel(xx, hh)
                rr = Int(c.R)
                bb = Int(c.B)
                gg = Int(c.G)
                tmp_bk = Int((rr + gg + bb) / 3)
                tmp_seilst(100 + bk_bomon) = tmp_bk
            Next

            '-----------　為にする ソート処理
            For hi = 101 To 200
                For ii = hi + 1 To 200
                    hk = tmp_seilst(hi)
                    If hk < tmp_seilst(ii) Then
                        tmp_seilst(hi) = tmp_seilst(ii)
                        tmp_seilst(ii) = hk
                    End If
                Next
            Next
            tmp_bk = 0

            '最も薄い灰色と思われる部分から白判定域を確定する
            For bk_bomon = 1 To 80
                tmp_bk = tmp_bk + tmp_seilst(bk_bomon)
            Next
            tmp_bk = tmp_bk / 80
            def_white = tmp_bk
            '灰色帯の有無は無視し、二回同じ作業で白点をさがす
            y_bomon = bmp.Width * 0.25
            Dim step_w As Integer
            step_w = bmp.Width * 0.048
            '上下４分の１部分だけを走査する
            Dim bd_tp As Integer
            bd_tp = bmp.Height * 0.25
            min_bk = 255
            ' Scans each column from the TextBox1 offset down to a quarter of the height and keeps
            ' the darkest brightness seen as min_bk.
            For bk_bomon = 1 To 10
                For hh = bmp.Height * 0.01 * Val(TextBox1.Text) To bd_tp
                    c = bmp.GetPixel(y_bomon + bk_bomon * step_w, hh)
                    rr = Int(c.R)
                    bb = Int(c.B)
                    gg = Int(c.G)
                    tmp_bk = Int((rr + gg + bb) / 3)
                    If tmp_bk < min_bk Then
                        min_bk = tmp_bk  '最も暗い部分を求める
                    End If
                Next
            Next

            ' Interpolates between dark and white: with def_white 230, min_bk 30 and TrackBar1 at
            ' 50, def_black = 200*50/100 + 30 = 130.
            def_black = (def_white - min_bk) * TrackBar1.Value / 100 + min_bk


            Label39.Text = def_white
            Label40.Text = def_black

            '白色点から黒色一色へのバランス確定
            Dim biag As Integer
            ' Converts def_black into the percentage that the manual path reverses: 130 gives
            ' round(100*125/255) = 49, and 255*(100-49)/100 = 130.05 gives back 130.
            biag = Int(0.5 + (100 * (255 - def_black) / 255))
            If biag > 100 Then
                biag = 100
            End If
            TextBox6.Text = biag            '下限黒値

            xx = bmp.Width
            hh = bmp.Height
            Dim shin As Double

            ' shin is the image diagonal in pixels; the two boxes below are scaled from it.
            shin = Math.Sqrt(xx * xx + hh * hh)

            '色具合をつかむ
            Dim test As Integer

            ' For example, a diagonal of 1000 and def_white - min_bk = 210 gives Int(0.5 + 1.2*75)
            ' + 5 = 95, which the next lines clamp down to 62. The result always ends up between
            ' 50 and 62.
            test = Int(0.5 + ((1.2 - 0.000175 * (shin - 1000)) * (75 - 3 * (def_white - min_bk - 210) / 8))) + 5
            If test < 50 Then test = 50
            If test >= 62 Then test = 62
            TextBox5.Text = test
            ' A diagonal of 2000 gives round(100*(1 - 0.1)) = 90, and larger images give smaller
            ' values.
            TextBox7.Text = Int(0.5 + 100 * (1 - 0.0001 * (shin - 1000)))
        Else    '完全自動調整を行わない（用紙の｢黒｣判定基準を不透明度指定としてのみ使用する）なら
            ' Manual mode takes def_black from the TextBox6 percentage alone; for example, 40
            ' gives 255*60/100 = 153.
            total = 255 * (100 - Val(TextBox6.Text)) / 100
            def_black = total
        End If

        '全ての白・黒判別文字列を作成し、判定を行う

        xx = bmp.Width
        hh = bmp.Height

        Dim shin_d As Double    '距離
        Dim xp As Double        'x増分
        Dim hp As Double        '高さ増分
        ' xp and hp form a unit step along the main diagonal from (0,0). The loop below samples
        ' Int(diagonal) points on that line and counts each one's brightness in col_balance;
        ' assigning to Integer rounds the coordinates.
        shin_d = Math.Sqrt(xx * xx + hh * hh)
        hp = hh / shin_d
        xp = xx / shin_d

        ii = Int(shin_d) - 1
        For bk_bomon = 0 To ii
            xx = bk_bomon * xp
            hh = bk_bomon * hp
            c = bmp.GetPixel(xx, hh)
            rr = Int(c.R)
            bb = Int(c.B)
            gg = Int(c.G)
            tmp_bk = Int((rr + gg + bb) / 3)
            ' tmp_bk is the rounded average of three 0–255 channels, so it always falls within 0
            ' to col_count.
            col_balance(tmp_bk) = col_balance(tmp_bk) + 1
        Next

        get_def_black = def_black
        draw_lbl_flg = True         'ヒストグラム書き込み許可フラグ   これを PictureBox1.Refresh()より先に実行するとヒストグラムが異常高さになってしまうため　必ず　draw_lbl_flg = True 　を　PictureBox1.Refresh()より先に実行すること
        PictureBox1.Refresh()
        Exit Function
' The error exit leaves the function result at 0 and def_black at whatever it had reached.
err_:
        On Error GoTo 0
    End Function

    '正解判定ライン確定
    Private Sub chk_seikai()

        ''　境界座標を読み込む場合に備えて境界値うんぬんは呼び出し元で行うのが望ましい
        Dim ii As Integer           'データ置き場
        Dim gyou_code_nami As String        '正解データ文字列
        Dim all_gyou As Integer     '総行数(生データの行数)
        Dim gyou_nams As String = ""    '保存ファイル名の重複回避用記号

        ' The handler sits above jp and GoTo jp skips it on entry. Any later runtime error shows
        ' message 001, re-enables the form and resumes at next_txt, which ends the sub.
        On Error GoTo err_  '不正データを受け入れたときの分岐
        GoTo jp

err_:
        MsgBox("認識できない画像です。001")
        TabControl1.Enabled = True
        Me.Enabled = True
        Resume next_txt
jp:

        ' With no detected sheet borders there are no rows to read, so the sub stops here with the
        ' UI re-enabled.
        If border_count <= 0 Then
            MsgBox("認識できない画像です。002")     '２回エラー回避
            TabControl1.Enabled = True
            Me.Enabled = True
            Exit Sub
        End If

        gyou_nams = ""
        ' Each sheet contributes hyou_tate_su - 3 rows; for example, 25 rows on 2 sheets gives 44.
        all_gyou = (hyou_tate_su - 3) * border_count    '縦総項目数

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ProgressBar1.Maximum = all_gyou '処理情報を表示するために必要　Form1でなくてよい

        '正解データがあれば保存するためにファイル名を作成する
        Dim nam_ As String

        nam_ = System.IO.Path.GetFileName(seikaifilenam)
        ' Prepends one more underscore until no file of that name exists, for example
        ' "_(読取り前の正解)name" and then "__(読取り前の正解)name".
        Do
            If System.IO.File.Exists(Form3.Label1.Text & "\" & gyou_nams & "(読取り前の正解)" & nam_) Then
                gyou_nams = gyou_nams & "_"
            Else
                Exit Do
            End If
        Loop
        If System.IO.Directory.Exists(Form3.Label1.Text) = False Then
            System.IO.Directory.CreateDirectory(Form3.Label1.Text)
        End If
        nam_ = Form3.Label1.Text & "\" & gyou_nams & "(読取り前の正解)" & nam_
        nam_ = System.IO.Path.ChangeExtension(nam_, "jpg")
        ' Saves the image as it stands before reading, always in JPEG format.
        pctSource.Image.Save(nam_, System.Drawing.Imaging.ImageFormat.Jpeg)
        '空白の採取を保存ファイル毎に別けて保管する

        seikai_blank_filenam = nam_


        ' Reset so that the search for the post-read file name starts again without any prefix.
        gyou_nams = ""      '重複回避用記号クリア
        ' Row indices run across sheets. "[終端]" fills the progress bar and ends the loop, while
        ' other codes such as "[枠外指定]" are simply listed and the loop goes on.
        For ii = 1 To all_gyou
            gyou_code_nami = chk_gyou(ii, True)  '答案一行データの取り込み

            ListBox1.Items.Add(gyou_code_nami)       '生データ確認用表示
            ListBox2.Items.Add(gyou_code_nami)       '生データ確認用表示

            ProgressBar1.Value = ii '処理情報を表示するために必要　Form1でなくてよい
            If gyou_code_nami = "[終端]" Then
                ProgressBar1.Value = all_gyou
                Exit For
            End If
            ' The form stays disabled while rows are read; DoEvents keeps the list boxes and
            ' progress bar repainting.
            Me.Enabled = False  '　チェック中はメニュー等を一時レスポンスしないようにする
            Application.DoEvents()
        Next

        fnam = seikaifilenam
        Dim form_ As Integer
        ' Strips everything up to the last backslash, and then any folder the system's own
        ' separator names, leaving the bare file name.
        Do
            form_ = InStr(fnam, "\")
            If form_ > 0 Then
                fnam = Mid(fnam, form_ + 1)
            Else
                Exit Do
            End If
        Loop
        fnam = System.IO.Path.GetFileName(fnam)

        ' Uses the same underscore-prefix scheme as the pre-read copy, this time with the
        ' "(読取り済みの正解)" tag.
        Do
            If System.IO.File.Exists(Form3.Label1.Text & "\" & gyou_nams & "(読取り済みの正解)" & fnam) Then
                gyou_nams = gyou_nams & "_"
            Else
                Exit Do
            End If
        Loop

        fnam = Form3.Label1.Text & "\" & gyou_nams & "(読取り済みの正解)" & fnam

        If Dir(Form3.Label1.Text, FileAttribute.Directory) = "" Then ' フォルダが無ければ
            System.IO.Directory.CreateDirectory(Form3.Label1.Text)
        End If

        fnam = System.IO.Path.ChangeExtension(fnam, "jpg")
        pctSource.Image.Save(fnam, System.Drawing.Imaging.ImageFormat.Jpeg)
        ' read_kaitou_data later deletes the file at this path when the user discards the current
        ' answer data.
        parameter = fnam

        Dim dlg_message As String = "模範解答(正解)の画像を読み取りました。" & vbNewLine
        dlg_message = dlg_message + vbNewLine & "引き続き配点を入力する場合は「配点」" & vbNewLine & vbNewLine
        dlg_message = vbNewLine + dlg_message & "読み取り設定を変更し再読み取りする場合「設定」" & vbNewLine & vbNewLine
        Dialog3.OK_Button.Text = "配点"
        Dialog3.Text = "正解画像読取終了"
        dlg_message = vbNewLine + dlg_message & "読取った画像が不要なら「破棄」をクリックしてください。"
        Dialog3.Label1.Text = dlg_message

        LinkLabel13.Enabled = True
        ' The form keeps its size and place and only leaves the topmost order before the dialog opens.
        SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)
        bmp = pctSource.Image
        pctSource.Refresh()
        Dim ret As DialogResult         '戻り値格納(Form1・Dialog3 間通信用)
        ' Cancel leaves with reloading suppressed. Retry re-enables the link labels and drops
        ' through to the first settings tab. Any other result goes to set_groupe_data, which opens
        ' the score-entry group boxes.
        ret = Dialog3.ShowDialog()    '読取った画像が不要なときには破棄をクリック　再検査の為の分岐はこのすぐ下
        If ret = Windows.Forms.DialogResult.Cancel Then
            Me.Enabled = True
            disp_seikai_set(False)        '正解データの再読込抑止
            Exit Sub
        ElseIf ret = Windows.Forms.DialogResult.Retry Then     ' 再読み込みのための逆分岐
            Me.Enabled = True
            LinkLabel13.Enabled = True  '以下二行は　再読み込み指示時のみ必要なボタン有効化
            LinkLabel5.Enabled = True
            disp_seikai_set(False)      '正解データの再読込再許可
        End If
        '判定基準色定数確定

        parameter = fnam

        Me.TabControl1.Enabled = True       'タブメニューの有効化
        Me.Enabled = True

        If ret = Windows.Forms.DialogResult.Retry Then    'タブメニューの最初のタブを表示する
            TabControl1.SelectedIndex = 0
            TabControl1.Show()
            TabControl1.Enabled = True
        Else
            set_groupe_data()   '正解入力用グループボックスを表示する
        End If


next_txt:
        On Error GoTo 0
    End Sub

    '座標の色より 白か黒を返す
    Private Function chk_line(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Cleared first so that after the call the caller can tell a failed pixel read from a
        ' normal white result.
        chk_line_err_flg = False    'グローバル領域にコールが戻った時にエラーと定義
        '色濃度総量から確定する
        'その座標が色空間の白ならばfalseを返す
        'その座標が色空間の黒か色なしであればtrueを返す
        On Error GoTo serr

        chk_line = False  '測定戻り値
        '   色空間取り出し
        Dim total_color As Integer  '明度
        Dim ttlp As Color
        ttlp = bmp.GetPixel(x, y)
        total_color = ((Int(ttlp.R) + Int(ttlp.G)) + Int(ttlp.B)) / 3     '画素の明度計算
        ' A pixel is black only if it is darker than def_black: with def_black 130, brightness 129
        ' returns True and 130 returns False.
        If total_color >= def_black Then
            Exit Function
        End If
        Return True
' If reading the pixel fails, the function returns False, which counts as white, and raises
' chk_line_err_flg.
serr:
        On Error GoTo 0
        chk_line = False
        chk_line_err_flg = True
    End Function

    '  ｠ 正解画像読み込み
    Private Sub open_seikai()
        '実行済みの正解データがある場合は再入力を求める ,
        ' basic_infole.txtファイル有効時

        Dim prs As Integer

        '念の為　以前の選択情報でダイアログを初期化する
        dlgOpen.Multiselect = False
        ' Restores the last filter and file name so that the open dialog starts where the previous
        ' choice left off.
        dlgOpen.Filter = org_f_0
        dlgOpen.FileName = org_f_1
        open_seika_flg = True

        ' If no answer image is loaded, it goes straight to load_seikai. Otherwise the user must
        ' first confirm discarding the loaded one, and a refused load suppresses re-reading.
        If seikaifilenam = "" Then      '正解データを新たに取り込む
            load_seikai()
            If seikaifilenam = "" Then
                disp_seikai_set(False)        '正解データの再読込抑止
            End If
        Else    'いったん破棄
            prs = MsgBox("読み取り済みの正解画像情報を破棄します。", MsgBoxStyle.YesNo)
            If prs = MsgBoxResult.No Then
                open_seika_flg = False
                TabControl1.Enabled = True
                disp_seikai_set(False)
            Else
                ' The old settings, border flag, file name and group boxes are all reset before
                ' load_seikai so that the new image starts from a clean state.
                Set_ini()
                const_borderflg = False
                seikaifilenam = "" '正解ファイル名を無効にして新たな正解ファイルを選択可能にする
                clear_groupe()       '正解作成グループボックスを初期化
                load_seikai()       '正解画像読込み
                If seikaifilenam = "" Then
                    disp_seikai_set(False)        '正解データの再読込抑止
                    LinkLabel15.Enabled = False
                    open_seika_flg = False
                End If
            End If
        End If
    End Sub

    '｢正解読込｣メニュー　系統統括サブルーチン
    Private Sub read_sheet()


        open_seikai()
        seichi_flg = False      '通常の連続作業を許容するため

        ' Stops when open_seikai reported that the user declined or no image was loaded.
        If open_seika_flg = False Then
            Exit Sub
        End If

        ' Runs only after open_seikai succeeded; the empty-name check below covers the case where
        ' nothing was read after all.
        set_seikai_id()
        If seikaifilenam = "" Then  '読み込まなかったなら終端
            TabControl1.Enabled = True
        End If
        disp_seikai_set(False)        '正解データの再読込抑止
    End Sub

    '正解読込メニュー
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' The sheet's column (TextBox9) and row (TextBox8) counts are copied into the shared
        ' fields before reading, because chk_seikai and chk_gyou use them.
        hyou_yoko_su = Val(TextBox9.Text)   '設定情報参照化と変数代入
        hyou_tate_su = Val(TextBox8.Text)
        dlgOpen.Title = "正解をマークした答案画像ファイル(BMP,JPEG,JPG,PNG,GIF,TIF)・PDF・ZIP・マルチファイルTIFのいずれかを指定してください。"
        read_sheet()
    End Sub

    '答案行データの取り込み
    Private Function chk_gyou(ByVal tosi_no As Integer, ByVal dip_flg As Boolean) As String
        Dim gami As Integer
        Dim hidx As Integer
        Dim cell_n As Integer
        Dim hsu As Integer
        Dim ysu As Integer      '全項目数
        Dim gyou_tmp As String = ""         'セルデータテンポラリー

        '設定物件数取得
        hsu = hyou_tate_su '項目数（縦）
        ysu = hyou_yoko_su         '項目数（横）

        ' Accepts 20 to 35 rows and 13 to 74 columns; anything outside returns the code "[初期設定異常]"
        ' instead of mark data.
        If hsu < 20 Or hsu > 35 Or ysu < 13 Or ysu > 74 Then
            MsgBox("マークシートの設定が異常です。")
            chk_gyou = "[初期設定異常]"
            Exit Function
        End If
        ' The first three rows are header rows and are not read for marks.
        hsu = hsu - 3   '基本情報部分を除いた正味の数
        ysu = ysu - 6

        ' With 25 rows, hsu becomes 22. tosi_no 1 gives sheet 1 row 3, tosi_no 22 gives sheet 1
        ' row 24, and tosi_no 23 gives sheet 2 row 3.
        gami = Int((tosi_no - 1) / hsu)   '紙番号計算
        cell_n = tosi_no - hsu * gami + 2
        gami = gami + 1

        ' A row index beyond the last detected sheet returns "[終端]", which ends chk_seikai's loop.
        If gami > border_count Then
            chk_gyou = "[終端]"
            Exit Function
        End If

        '座標切り出し
        hidx = border_x(gami, 1)                 '文字開始座標計算
        Dim jj As Integer = border_x(gami, 2)   '文字進行方向計算

        gyou_tmp = ""

        If hidx > Val(TextBox9.Text) Or cell_n > Val(TextBox8.Text) Then      'エラーの場合はエラーコードを返して一行処理を終了させる デバック用以外は必要ないが、念のために常に配備
            MsgBox(Str(cell_n) + "   " + TextBox8.Text + " のエラーです")
            chk_gyou = "[枠外指定]"
            Exit Function
        End If

        Dim jj_ As Integer
        Dim marked As Integer
        ' Builds one character per column: "1" where cell_chk returns -1, blank_code otherwise.
        ' For columns 5 to 8 with marks at 6 and 8 the result is blank_code, "1", blank_code, "1".
        ' A -999 from cell_chk discards the whole row and returns "err_999".
        For jj_ = hidx To jj
            marked = cell_chk(jj_, cell_n, dip_flg)     'セル座標のマークの有無をチェックする
            If marked = -1 Then
                gyou_tmp = gyou_tmp & "1"     '；記入あり
            ElseIf marked = -999 Then
                Return "err_999"
            Else
                gyou_tmp = gyou_tmp & blank_code
            End If
        Next
        chk_gyou = gyou_tmp
    End Function

    'Pictureboxへヒストグラムを書き込む
    Sub DrawPage(ByVal g As  _
        System.Drawing.Graphics)

        Dim Y_ As String = "↓"
        Dim Y_ï As String = "｢黒｣判定境界"
        Dim mojifont As New Font("Arial", 10)
        Dim mojifont_S As New Font("Arial", 7.5)
        Dim renp As New SolidBrush(Color.Red)
        Dim sokutei_threshold As Double

        Dim xtmp As Integer     '横位置
        Dim ftmp As Integer     '明度列

        Dim hk As Integer
        Dim hk0 As Integer
        Dim hkgaka As Integer

        ' TextBox6 is a percentage of the box width; for example, a width of 300 and a value of 49
        ' puts the "↓" marker at x = 147.
        sokutei_threshold = (Val(TextBox6.Text)) / 100
        '不透明数字表示  sokutei_threshold
        xtmp = PictureBox1.Width * sokutei_threshold
        g.DrawString(Y_, mojifont, renp, xtmp - 5, 24)
        g.DrawString(Y_ï, mojifont_S, _
            Brushes.Chocolate, xtmp, 20)
        hkgaka = PictureBox1.Height - 15
        hk0 = hkgaka + 3

        xtmp = PictureBox1.Width * sokutei_threshold

        g.DrawString("|", mojifont_S, renp, xtmp - 3, hkgaka)

        ' Draws one vertical line per brightness level, mirrored so that level 255 sits at x = 2
        ' and level 0 at x = 257. A count of 40 in a 122-high box runs from y = 60 down to y =
        ' 107, and counts above Height - 22 are clipped so that the line starts at the top.
        For ftmp = 0 To col_count  '横処理
            hk = col_balance(ftmp)
            If hk > (PictureBox1.Height - 22) Then
                hk = PictureBox1.Height - 22
            End If
            hk = PictureBox1.Height - hk - 22
            hk0 = col_count - ftmp

            g.DrawLine(Pens.Black, hk0 + 2, hk, hk0 + 2, hkgaka)
        Next
        ' The fonts and brush created here are disposed; Brushes.Chocolate and Pens.Black are
        ' shared system objects and are left alone.
        mojifont.Dispose()
        mojifont_S.Dispose()
        renp.Dispose()
    End Sub


    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim nyuuryoku_yoko_su As Integer
        Dim nyuuryoku_tate_su As Integer
        'フォームの大きさが変わる瞬間に、プログラム制御系モジュールの表示特定子系も大きさを変更する
        '画像処理系基本形状モジュール              pctSource
        '水平・垂直スクロールバー系                HScrollBar1 VScrollBar1
        '変数制御系モジュール                      Panel1
        nyuuryoku_yoko_su = Screen.PrimaryScreen.Bounds.Height
        nyuuryoku_tate_su = Screen.PrimaryScreen.Bounds.Width

        ' Panel1 sits just below the progress bar, and its width leaves room for the tab control
        ' at 110% of its width plus 5 pixels.
        Panel1.Top = ProgressBar1.Top + 1.2 * ProgressBar1.Height
        Panel1.Left = 5     '整理用変数代入ブロック 縁ゼロ
        Panel1.Width = Me.Width - TabControl1.Width * 1.1 - 5
        Panel1.Height = Me.Height - ProgressBar1.Top - ProgressBar1.Height * 8

        pctSource.Top = 0 '整理用変数代入ブロック 縁ゼロ
        pctSource.Left = 0
        ' The image box fills the panel except for the strips taken by the scroll bars.
        pctSource.Width = Panel1.Width - VScrollBar1.Width
        pctSource.Height = Panel1.Height - HScrollBar1.Height

        VScrollBar1.Top = 0
        VScrollBar1.Left = Panel1.Width - VScrollBar1.Width
        HScrollBar1.Top = Panel1.Top + Panel1.Height - HScrollBar1.Height

        PictureBox2.Width = pctSource.Width '整理用変数代入ブロック
        PictureBox2.Height = pctSource.Height

        '見えるようになったPictureBox6の考慮
        If Me.Width - TabControl1.Width * 1.1 - 5 <= PictureBox6.Left + PictureBox6.Width Then   '複数ディスプレイのような横長ディスプレイ(縦幅より横幅の広い）のとき
            TabControl1.Left = PictureBox6.Left + PictureBox6.Width   ' PictureBox6を左端に配置する
        Else
            TabControl1.Left = Me.Width - TabControl1.Width * 1.1 - 5     'PictureBox6を後目にする
        End If

        TabControl1.Height = Me.Height - 50
        TabControl1.Top = 0
        ProgressBar1.Width = pctSource.Width - 1
        ProgressBar1.Left = 5

        ' The labels and link below are stacked in a column aligned with the tab control's left
        ' edge, 10 pixels apart.
        Label21.Top = Label21.Height
        Label21.Left = TabControl1.Left  '添え書き調整
        LinkLabel2.Top = Label21.Top + Label21.Height + 10  '動作調整
        LinkLabel2.Left = Label21.Left  '添え書き調整

        Label25.Left = Label21.Left
        Label25.Top = LinkLabel2.Top + LinkLabel2.Height + 10
    End Sub

    'ヒストグラムを表示する　
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If PictureBox1.Visible = True Then
            DrawPage(e.Graphics)
        End If
    End Sub

    Private Sub end_()
        ' Errors are ignored while saving the info file and deleting the result folder, so a
        ' failure there does not stop the exit.
        On Error Resume Next
        Dim prs As Integer

        markuninfo_file_set()
        prs = MsgBox("プログラムを終了します。", MsgBoxStyle.OkCancel)
        ' Cancel keeps the program running, and the info file has already been saved by then.
        If prs = MsgBoxResult.Cancel Then Exit Sub
        del_result_dir()

        On Error GoTo normal_f
        GoTo close_f
normal_f:
        On Error GoTo 0
        Resume close_f
close_f:
        ' Me.Close runs the form's close handling first; End then stops the whole process.
        Me.Close()
        End
    End Sub


    ''' <summary>
    ''' Clamps the row count to 14–41 and the column count to 14–81; a typed 50 becomes 41. Values
    ''' such as 40 rows pass here but are still rejected by chk_gyou.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Val(TextBox8.Text) < 14 Then TextBox8.Text = 14
        If Val(TextBox8.Text) > 41 Then TextBox8.Text = 41
        If Val(TextBox9.Text) < 14 Then TextBox9.Text = 14
        If Val(TextBox9.Text) > 81 Then TextBox9.Text = 81
    End Sub

    ''「正解画像読込み」
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' Reloading is suppressed before anything else runs. If no answer file is loaded, a new
        ' one is opened; otherwise the loaded answer image is read again.
        disp_seikai_set(False)    'ファイル名を初期化する前に正解データの再読込抑止をする
        If seikaifilenam = "" Then
            open_seikai()
        Else
            read_seikai()
            Me.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Connected to PictureBox1.Paint through Handles, so every repaint, including the Refresh in
    ''' get_def_black, redraws the histogram.
    ''' </summary>
    Private Sub PictureBox1_Paint1(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        DrawPage(e.Graphics)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        TabControl1.Hide()
    End Sub

    Private Sub read_kaitou_data()
        '使用済みの正解データを破棄し新らたなデータをよみこむ
        Dim prs As Integer

        ' When data is already loaded, the user must confirm. The saved answer image at parameter
        ' is then deleted with errors ignored, and the ini settings are reset before the new file
        ' is read.
        If read_end = True Then
            prs = MsgBox("現在処理中の正解データを破棄し、新たなデータを読み込みます。よろしいですか。...Y/N", MsgBoxStyle.YesNo)
            If prs = MsgBoxResult.No Then
                Me.Enabled = True
                Exit Sub
            End If
            clear_groupe()         '正解データ入力系グループボックスを初期化する

            If parameter <> "" Then
                On Error Resume Next
                Kill(parameter)
                On Error GoTo 0
            End If
            Set_ini()       'iniファイルを初期化する

        End If
        ' Jumps straight to kakunin.
        GoTo kakunin
        MsgBox("指定したファイルがないか他のプログラムで使用中のため、開くことができません。")
        On Error GoTo 0
        Exit Sub
kakunin:
        ' If the data file cannot be read, the sub stops and the group boxes are not opened.
        If read_seikai_data_file() = False Then Exit Sub
        set_groupe_data()

    End Sub

    ' 2016-09.29 分離区分
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        read_kaitou_data()
    End Sub

    '正解画像傾き修正
    Private Sub correct_arg(ByVal arg As Double, ByVal msg_flg As Boolean)
        'マークシートの傾きを補正する
        Label25.Show()
        Application.DoEvents()
        Dim dlgText As String = "読み込んだ画像が1度以上傾いています。" & _
            "角度補正をすると誤読は少なくなります。" & vbCrLf & vbCrLf & _
            "この作業には少し時間がかかります。よろしいですか？"
        dlgText = dlgText + vbCrLf + vbCrLf + _
            "キャンセル　を選択すると角度の補正は行わず、作業は継続します。"

        Dim answer As MsgBoxResult
        ' If msg_flg is True, the confirmation prompt is skipped and the rotation is applied
        ' directly.
        If msg_flg = False Then
            answer = MsgBox(dlgText, MsgBoxStyle.OkCancel)

            If answer = MsgBoxResult.Cancel Then
                Label25.Hide()
                Exit Sub
            End If
        End If

        Dim agr As Double
        ' Rotates by the negated form-level angle, in radians, because Math.Cos and Math.Sin
        ' expect radians.
        agr = -angle        '角度指示は逆転する

        Dim tp_w As Integer
        Dim tp_h As Integer
        tp_w = pctSource.Width
        tp_h = pctSource.Height
        Dim hpct As Bitmap
        hpct = pctSource.Image
        ' The picture box is sized to the image for a moment so that bmp_r gets the image's full
        ' size; it goes back to its old size afterwards.
        pctSource.Width = pctSource.Image.Width
        pctSource.Height = pctSource.Image.Height
        Dim bmp_r As Bitmap = New Bitmap(pctSource.Width, pctSource.Height)
        Dim g As Graphics = Graphics.FromImage(bmp_r)

        Dim SourceBitmap As Bitmap
        Dim W As Double
        Dim H As Double
        Dim X0 As Double
        Dim Y0 As Double
        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim Y2 As Double

        SourceBitmap = hpct
        ' X0,Y0, X1,Y1 and X2,Y2 are the upper-left, upper-right and lower-left corners rotated
        ' about the centre; DrawImage maps the image onto that parallelogram. At angle 0 they are
        ' (0,0), (Width,0) and (0,Height), so nothing changes.
        W = pctSource.Width / 2
        H = pctSource.Height / 2
        X0 = W + (-W * Math.Cos(agr)) - (-H * Math.Sin(agr))
        Y0 = H + (-W * Math.Sin(agr)) + (-H * Math.Cos(agr))
        X1 = W + ((pctSource.Width - W) * Math.Cos(agr)) - (-H * Math.Sin(agr))
        Y1 = H + ((pctSource.Width - W) * Math.Sin(agr)) + (-H * Math.Cos(agr))
        X2 = W + (-W * Math.Cos(agr)) - ((pctSource.Height - H) * Math.Sin(agr))
        Y2 = H + (-W * Math.Sin(agr)) + ((pctSource.Height - H) * Math.Cos(agr))

        Dim DestPoint() As Point = _
            {New Point(X0, Y0), _
             New Point(X1, Y1), _
             New Point(X2, Y2)}
        g.DrawImage(SourceBitmap, DestPoint)

        pctSource.Image = bmp_r
        pctSource.Width = tp_w
        pctSource.Height = tp_h
        g.Dispose()
        SourceBitmap.Dispose()
        hpct.Dispose()
        bmp = pctSource.Image

        ' Corners uncovered by the rotation stay fully transparent in the new bitmap; painting
        ' them white makes them read as blank paper.
        For X0 = 0 To bmp.Width - 1
            For Y0 = 0 To bmp.Height - 1
                If bmp.GetPixel(X0, Y0).A = 0 Then
                    bmp.SetPixel(X0, Y0, Color.White)
                End If
            Next
        Next
        pctSource.Image = bmp
        Label25.Hide()
    End Sub

    ''ブックマーク書式　注目座標変換
    Private Function dmcnv(ByVal dm As String, ByVal ttle_ As String) As String
        Dim hwk As Integer
        Dim retn As String = ""
        Dim separator As String
        ' An empty dm gives -1 here and the function returns "".
        Dim kazu As Integer = Len(dm) - 1
        If kazu < 0 Then
        Else
            Dim cnt As Integer = 0
            Dim cmp As String
            separator = ""
            ' Each "1" in dm selects the title character at the same position, and matches after
            ' the first are joined with "･": dm "0101" with ttle_ "ABCD" gives "B･D". ttle_ must
            ' be at least as long as the position of the last "1", or Substring throws.
            For hwk = 0 To kazu
                cmp = dm.Substring(hwk, 1)
                If cmp = "1" Then
                    cnt = cnt + 1
                    If cnt > 1 Then
                        separator = "･"
                    End If
                    retn = retn + separator + ttle_.Substring(hwk, 1)
                End If
            Next
        End If
        Return retn
    End Function

    'マークシート画像の大きさを調べて適正な大きさで保存できるように調整する
    Private Function filesize() As Long
        '画像の幅が適正範囲を超えていれば縮小し、原画像の幅を返す
        Dim sz As Long      'pctSource.img   予定原画像

        ' When RadioButton8 is not checked, the image is left unchanged and the Long default of 0
        ' is returned.
        If RadioButton8.Checked = False Then
        Else
            sz = pctSource.Image.Width    '予定原画像
            ' Wider images are scaled to a width of 2000 with the same aspect ratio; for example,
            ' 3000×4200 becomes 2000×2800. The original width is still returned.
            If sz > 2000 Then      '画像の幅を最大 2000 にする
                '元と先のサイズの違いから、増減値を割り出す
                Dim ys As Double    'ymax
                ys = 2000 / sz
                Dim bmp_s As Bitmap
                Dim g As Graphics
                Dim bit_s As Bitmap
                Dim R As System.Drawing.RectangleF
                bmp_s = pctSource.Image
                bit_s = New Bitmap _
                (2000, ys * bmp_s.Height, bmp_s.PixelFormat)
                g = Graphics.FromImage(bit_s)
                R = New System.Drawing.RectangleF(0, 0, ys * bmp_s.Width, ys * bmp_s.Height)
                g.DrawImage(bmp_s, R)
                g.Dispose()
                pctSource.Image = bit_s
                bmp_s.Dispose()
            End If
            filesize = sz   '原寸大サイズを返す
        End If

    End Function

End Class

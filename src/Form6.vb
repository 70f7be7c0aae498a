''' <summary>
''' Lets the user assign scores to the answer fields of a mark-sheet image. Groups of consecutive
''' answer-field numbers are kept in l_groupe as start, end and score code, drawn over a copy of
''' Form1's sheet image, and merged, split or rescored by mouse clicks, drags and shift or control
''' clicks followed by Dialog1. Form6_Shown copies the groups and written-answer boxes from Form1
''' through Form_ini, fits the controls with set_window and leaves Form1 disabled until this window
''' finishes. The mouse handlers turn display points into grid cells and field numbers and record
''' the pending selection in groupe01, groupe02 and paint_flg, which the Paint handler draws live,
''' while disp_groupe redraws the stored groups into bmp. Button1 runs End_, which writes the groups
''' back to Form1 and saves them to a new file; Button5 and the cancel answer in End_ run do_quit,
''' which restores groupe_org and returns to Form1.
''' </summary>
Public Class Form6
    Private Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Long) As Integer ' キーの状態を取得します。
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Keys) As Short   ' キーの状態を取得します。
    Private Declare Function SetWindowPos _
    Lib "user32" (ByVal hWnd As Int32, ByVal hWndInsertAfter As Int32, _
    ByVal X As Int32, ByVal Y As Int32, ByVal cx As Int32, _
    ByVal cy As Int32, ByVal wFlags As Int32) As Int32

    ''' <summary>
    ''' SetWindowPos insert-after handles and flags, used by do_quit to raise Form1 above other
    ''' windows and then drop the always-on-top state again without moving or resizing it.
    ''' </summary>
    Private Const HWND_NOTOPMOST As Int16 = -2
    Private Const HWND_TOPMOST As Int16 = -1
    Private Const SWP_NOSIZE As Int16 = &H1S
    Private Const SWP_NOMOVE As Int16 = &H2S
    Private Const SWP_SHOWWINDOW As Int16 = &H40S
    ''' <summary>
    ''' Set to 1 by the first disp_groupe after Form_ini, so only that first redraw halves the width
    ''' of the same-block outline pen.
    ''' </summary>
    Private pen_halved_flg As Integer
    ''' <summary>
    ''' When this equals 1, MouseUp skips Dialog1 and scores the selection as 1 point; Form_ini
    ''' resets it to 0.
    ''' </summary>
    Private shft_count As Integer
    ''' <summary>
    ''' Zoom factor of pctSource00 relative to pic_w and pic_h; Button3 and Button6 step it by 0.2
    ''' and set_window puts it back to 1.
    ''' </summary>
    Private sc_bar As Double    '         '倍率を保存
    ''' <summary>
    ''' groupe01 and groupe02 are the first and last group of the selection that the Paint handler
    ''' outlines; MouseUp reads them again when a shift or control click pair completes.
    ''' </summary>
    Private groupe01 As Integer
    Private groupe02 As Integer
    ''' <summary>
    ''' Selection drawing mode read by the Paint handler: 0 draws nothing, 1 a red frame from
    ''' groupe01 to groupe02, 2 the first click of a shift or control pair, 3 a completed pair
    ''' spanning two column blocks.
    ''' </summary>
    Private paint_flg As Integer
    ''' <summary>
    ''' Grid cell with cell_i as the column and cell_j as the row, both 1-based, as produced by
    ''' get_no_of_cell.
    ''' </summary>
    Structure cell_poit
        Dim cell_i As Integer       '整数解答欄を想定するので
        Dim cell_j As Integer       '行列番号は整数
    End Structure
    ''' <summary>
    ''' Point in image pixels of Form1's sheet image, as produced by get_Bit_zahyou.
    ''' </summary>
    Structure Bit_zahyou
        Dim b_x As Integer
        Dim b_y As Integer
    End Structure
    ''' <summary>
    ''' Rectangle of a group in image pixels as filled by get_g_rect: (g_x0, g_y0) is the top-left
    ''' corner of its first field and (g_x1, g_y1) the bottom-right corner of its last field.
    ''' </summary>
    Structure Groupe_rect
        Dim g_x0 As Integer
        Dim g_x1 As Integer
        Dim g_y0 As Integer
        Dim g_y1 As Integer
    End Structure
    ''' <summary>
    ''' Grid cell under the pointer at the last mouse event; the handlers always set start_cell and
    ''' end_cell to the same cell.
    ''' </summary>
    Dim start_cell As cell_poit
    Dim end_cell As cell_poit           'マークされた最後の要素
    ''' <summary>
    ''' Number of valid rows in l_groupe; every loop over groups runs from 1 to this value.
    ''' </summary>
    Dim l_groupe_count As Integer               '作業用、グループ（複数解答欄）数
    Dim bai As Double
    Dim pic_w As Integer
    Dim pic_h As Integer
    ''' <summary>
    ''' Snapshot that do_quit copies back into l_groupe, for groupe_count_org rows, when the edits
    ''' are abandoned.
    ''' </summary>
    Dim groupe_org(304, 3) As Integer
    Dim groupe_count_org As Integer
    ''' <summary>
    ''' Highest row index that End_ clears in Form1.groupe after the exported groups.
    ''' </summary>
    Public Const Max_groupe_count As Integer = 500
    ''' <summary>
    ''' Groups under the pointer at mouse-down (handle1) and at move or mouse-up (handle2); 0 means
    ''' no group, and MouseUp sets both to -999 after a merge.
    ''' </summary>
    Dim groupe_handle1 As Integer
    Dim groupe_handle2 As Integer
    ''' <summary>
    ''' True between a press inside the sheet and the next mouse-up; group-mode drags are ignored
    ''' while it is False.
    ''' </summary>
    Dim mouse_down As Boolean
    Dim no_groupe_handle2 As cell_poit
    Dim pct_mnu As Integer
    Dim tokubetu As Integer
    Dim pointinpok As Boolean
    ''' <summary>
    ''' Working copy of the groups, 1-based with row 0 unused: column 1 is the first answer-field
    ''' number, column 2 the last and column 3 the score code. Codes below 10000 are plain points,
    ''' while 10000+x, 20000+x, 22000+x and 24000+x are exchangeable variants that set_sum and
    ''' disp_groupe decode.
    ''' </summary>
    Dim l_groupe(500, 3) As Integer
    ''' <summary>
    ''' True only while disp_groupe is rebuilding bmp; the Paint handler returns at once while it is
    ''' set.
    ''' </summary>
    Dim flg As Boolean
    ''' <summary>
    ''' Copy of Form1's sheet image that disp_groupe draws the stored groups onto and then shows in
    ''' pctSource00.
    ''' </summary>
    Dim bmp As Bitmap
    Dim kijutu_waku_max_su As Integer = Form1.kijutu_waku_su_max
    ''' <summary>
    ''' Written-answer boxes indexed 1 to kijutu_waku_count; the corners are in cell units measured
    ''' from corner 1 of the sheet, and the Paint handler turns them into pixels.
    ''' </summary>
    Dim kijutuwaku_x_1(kijutu_waku_max_su) As Double        '記述式解答欄の２つの頂点座標(四角)を保持 
    Dim kijutuwaku_x_2(kijutu_waku_max_su) As Double
    Dim kijutuwaku_y_1(kijutu_waku_max_su) As Double
    Dim kijutuwaku_y_2(kijutu_waku_max_su) As Double
    Dim kijutu_tokuten(kijutu_waku_max_su) As Integer       '記述式の得点保持
    Dim kijutu_bubun_ten(kijutu_waku_max_su) As Integer
    Dim kijutu_waku_count As Integer                        '記述式の枠数を保持
    ''' <summary>
    ''' A value of 1 makes the Paint handler draw that box as selected, in orange with a thicker
    ''' pen.
    ''' </summary>
    Dim kijutu_waku_select(kijutu_waku_max_su) As Integer   '記述式の枠を選択
    ''' <summary>
    ''' Corners, in display pixels of pctSource00, of a written box being dragged; x1 = 0 means no
    ''' box is being drawn.
    ''' </summary>
    Dim kijutu_waku_sinki_x1 As Integer        '新規作成用の座標
    Dim kijutu_waku_sinki_y1 As Integer
    Dim kijutu_waku_sinki_x2 As Integer
    Dim kijutu_waku_sinki_y2 As Integer
    Dim haiten_place As Groupe_rect
    Dim mouse_shft_down_width As Integer
    ''' <summary>
    ''' Group of the first shift or control click, kept so that each later modified click can pair
    ''' with it as groupe01.
    ''' </summary>
    Dim tmp_groupe_handle As Integer
    ''' <summary>
    ''' Set to "CCCCCC" when a selection is cancelled; the next paint clears groupe01 and groupe02
    ''' and empties it again.
    ''' </summary>
    Dim c_flg As String
    '配点終了ボタン
    Private Sub End_()
        ' Form1 is re-enabled first. When answers have already been graded (kekka_su > 0) the user
        ' must confirm, and Cancel (MsgBox result 2) goes to do_quit, so the edits are discarded
        ' and nothing is saved.
        Form1.Enabled = True
        Dim ss As String
        ss = "答案（" & Str(Form1.kekka_su) & "枚)の採点が終わっています。" _
            & vbCrLf & "配点変更されたので再び採点しなおすことが必要と思われます。"
        ss = ss & vbCrLf & vbCrLf & "※配点変更を確定する場合ＯＫをクリックしてください。"
        ss = ss & vbCrLf & "※キャンセルをクリックすると変更が無効になります。"

        Dim ii, jj As Integer

        ' Only when graded results exist is the warning shown; confirming sets Form1.groupe_cng so
        ' Form1 sees that the scoring scheme changed.
        If Form1.kekka_su > 0 Then
            ii = MsgBox(ss, vbOKCancel)
            If ii = 2 Then
                do_quit()
                Exit Sub
            End If
            Form1.groupe_cng = True
        End If
        '選択されたグループを設定
        Dim mm As Integer = 0
        ' Copies the groups back to Form1 compacted: rows with a negative code are skipped and the
        ' rest are renumbered from 1, so codes 3, -1, 5 become Form1 groups 1 and 2 with codes 3
        ' and 5. Rows with code 0 are kept here even though disp_groupe does not draw them.
        For ii = 1 To l_groupe_count
            If l_groupe(ii, 3) >= 0 Then       '2020/4/2
                mm = mm + 1
                For jj = 1 To 3
                    Form1.groupe(mm, jj) = l_groupe(ii, jj)
                Next
            End If
        Next
        Form1.groupe_count = mm
        l_groupe_count = mm                 '後始末
        ' Clears every Form1 row after the new count up to Max_groupe_count, so no stale group
        ' lies beyond groupe_count.
        If l_groupe_count < Max_groupe_count Then
            For ii = l_groupe_count + 1 To Max_groupe_count
                For jj = 1 To 3
                    Form1.groupe(ii, jj) = 0
                Next
            Next
        End If
        Form1.Enabled = True
        Form1.haiten_ok = True
        Form1.LinkLabel13.Enabled = True
        Form1.LinkLabel5.Enabled = True
        Form1.LinkLabel15.Enabled = True

        ' The written-answer boxes, their scores and selection marks go back to Form1 row for row.
        Form1.kijutu_waku_count = kijutu_waku_count
        If kijutu_waku_count > 0 Then       '採点結果格納
            For ii = 1 To kijutu_waku_count
                Form1.kijutuwaku_x_2(ii) = kijutuwaku_x_2(ii)
                Form1.kijutuwaku_x_1(ii) = kijutuwaku_x_1(ii)
                Form1.kijutuwaku_y_2(ii) = kijutuwaku_y_2(ii)
                Form1.kijutuwaku_y_1(ii) = kijutuwaku_y_1(ii)
                Form1.kijutu_tokuten(ii) = kijutu_tokuten(ii)
                Form1.kijutu_bubun_ten(ii) = kijutu_bubun_ten(ii)
                Form1.kijutu_waku_select(ii) = kijutu_waku_select(ii)
            Next
        End If

        Dim moji As String = ""
        Dim mmoji As String = "haiten_kijun.mrkn"
        Dim kiju_file As String
        ' Picks a file name in the folder shown in Form3.Label1 that does not exist yet by
        ' prefixing underscores: if haiten_kijun.mrkn and _haiten_kijun.mrkn both exist, the data
        ' goes to __haiten_kijun.mrkn. This loop never chooses an existing file.
        Do
            kiju_file = Form3.Label1.Text + "\" + moji + mmoji
            If IO.File.Exists(kiju_file) = False Then
                Exit Do
            End If
            moji = moji + "_"
        Loop

        Form1.save_seikai_data_save(Form3.Label1.Text + "\" + moji + mmoji)

        FileClose(1)
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Label14 = "2" makes Form_ini return at once if the window is started again; it is set
        ' before End_ runs.
        Label14.Text = "2"      'キ－とマウスを受け付けないことにする。タイマーをOFFにする
        Me.Cursor = Cursors.Default
        Form1.pctSource.Cursor = Cursors.Default
        Form1.Cursor = Cursors.Default
        pctSource00.Cursor = Cursors.Default
        End_()
    End Sub

    Private Sub Form_ini()

        ' This is the only guard; every other start resets all selection and drawing state below.
        If Label14.Text = "2" Then Exit Sub     '配点ボタンをもう一度クリックしたとき

        paint_flg = 0
        pen_halved_flg = 0
        shft_count = 0
        c_flg = ""
        VScrollBar1.Hide()      '　2020/4/1
        HScrollBar1.Hide()
        Dim mm As Boolean = False
        Dim i, ii As Integer
        flg = False
        ' Starts from Form1's groups. If Form1 has none, one single-field group with code 0 is
        ' made for each ListBox1 row containing "1", so rows 0, 1 and 4 holding a "1" give groups
        ' (1,1), (2,2) and (5,5).
        l_groupe_count = Form1.groupe_count   'groupe_countは正解のグループ数
        If l_groupe_count < 1 Then mm = True
        GroupBox4.Left = Panel2.Left
        GroupBox1.Visible = True
        Panel2.Height = Me.Height
        Panel2.Visible = True
        Dialog1.GroupBox1.Visible = True
        Dialog1.Width = 295
        Dialog1.Height = 272
        Me.Text = "配点"
        GroupBox4.Visible = True                ' 右のメニュー操作法表示の幕
        ii = GroupBox4.Left                      'パネルの今の位置（最初フォーム幅の2/3当たり）
        ' Moves GroupBox4 one pixel at a time until its left edge is 1.1 of its width inside the
        ' form's right edge.
        For i = ii To Me.Width - (GroupBox4.Width * 1.1)
            GroupBox4.Left = i
        Next

        If l_groupe_count > 0 Then
            ' groupe_count_org is only updated when Form1 supplied groups.
            groupe_count_org = l_groupe_count
            For i = 1 To l_groupe_count
                For ii = 1 To 3
                    l_groupe(i, ii) = Form1.groupe(i, ii)        '  
                Next
            Next
        Else
            l_groupe_count = 0
            If Form1.ListBox1.Items.Count > 0 Then
                'groupe_indexは正解の(さっき解いた）解答欄
                '
                For i = 0 To Form1.ListBox1.Items.Count - 1
                    '問題の解答欄がマーク欄の場合（数字の１を含む）マークは数字の１で表現
                    '
                    If InStr(Form1.ListBox1.Items(i), "1") > 0 Then
                        l_groupe_count = l_groupe_count + 1
                        l_groupe(l_groupe_count, 1) = i + 1
                        l_groupe(l_groupe_count, 2) = i + 1
                        l_groupe(l_groupe_count, 3) = 0
                    End If
                Next
            End If
        End If
        kijutu_waku_count = Form1.kijutu_waku_count
        Dim num As Integer
        num = l_groupe_count
        Label10.Text = num
        Panel1.Width = Form1.pctSource.Width
        Panel1.Height = Form1.pctSource.Height        '　2020/4/1
        VScrollBar1.Height = Panel1.Height - HScrollBar1.Height
        HScrollBar1.Width = Panel1.Width - VScrollBar1.Width
        ' Places the menu panel just right of the sheet panel, leaving 1% of the sheet panel's
        ' width as a gap.
        Panel2.Left = Panel1.Left + (Panel1.Width * 1.01)
        GroupBox2.Left = Panel2.Left
        groupe_handle1 = 0
        groupe_handle2 = 0
        tokubetu = 0
        bai = 0
        set_sum()
        ' pctSource00 first shows Form1's image itself; disp_groupe then replaces it with its own
        ' drawn copy.
        pctSource00.Image = Form1.pctSource.Image
        pic_w = pctSource00.Width
        pic_h = pctSource00.Height
        sc_bar = 1
        '
        kijutu_waku_count = Form1.kijutu_waku_count
        If kijutu_waku_count > 0 Then       '採点結果格納
            For i = 1 To kijutu_waku_count
                kijutuwaku_x_2(i) = Form1.kijutuwaku_x_2(i)
                kijutuwaku_x_1(i) = Form1.kijutuwaku_x_1(i)
                kijutuwaku_y_2(i) = Form1.kijutuwaku_y_2(i)
                kijutuwaku_y_1(i) = Form1.kijutuwaku_y_1(i)
                kijutu_tokuten(i) = Form1.kijutu_tokuten(i)
                kijutu_bubun_ten(i) = Form1.kijutu_bubun_ten(i)
                kijutu_waku_select(i) = Form1.kijutu_waku_select(i)
            Next
        End If
        pct_mnu = 0
        pen_halved_flg = 0
        Me.Cursor = Cursors.Default
        Form1.pctSource.Cursor = Cursors.Default
        Form1.Cursor = Cursors.Default
        pctSource00.Cursor = Cursors.Default
        set_sum()
        disp_groupe()
        pctSource00.Refresh()
        pointinpok = False
        ' Form1 stays disabled while scoring; End_, do_quit and Form6_Closing all enable it again.
        Form1.Enabled = False
    End Sub


    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pctSource00.Refresh()
        ' Sizes the form to the picture plus 10% of its height; Form6_Shown later sets width and
        ' height from Form1.
        Me.Height = 1.1 * pctSource00.Height + pctSource00.Top
        Me.Top = 20
        Me.Left = 20

    End Sub
    Private Function Haiten_ban(ByVal x1 As Integer, ByVal y1 As Integer) As Integer
        Dim ii As Integer
        '
        '   x座標から列番号を求めます
        '
        For ii = 1 To Form1.border_count
            If x1 >= Form1.border_x(ii, 1) And x1 <= Form1.border_x(ii, 2) Then Exit For
        Next
        If ii > Form1.border_count Then
            haiten_ban = 0
            Exit Function
        End If
        '
        '   ヒントになる解答欄か
        '
        haiten_ban = (ii - 1) * (Val(Form1.TextBox8.Text) - 3) + y1 - 2
    End Function
    ''' <summary>
    ''' Converts a display point on pctSource00 to a 1-based grid cell. The point is scaled to image
    ''' pixels, taken relative to corner 1, and expressed in the grid's column vector (ux, uy) and
    ''' row vector (vx, vy) by Cramer's rule; Int then floors each coordinate.
    ''' </summary>
    Private Function get_no_of_cell(ByVal x As Integer, ByVal y As Integer) As cell_poit

        '
        '　座標から行列番号へ変換します
        '
        Dim bx As Integer
        Dim by As Integer
        Dim x_, y_ As Integer
        Dim iii, jjj As Double
        bx = x * pctSource00.Image.Width / pctSource00.Width
        by = y * pctSource00.Image.Height / pctSource00.Height
        ' Determinant of the two grid vectors: u = (20, 0) and v = (0, 30) give 600, and a point
        ' 45 px right of and 70 px below corner 1 gives column Int(1 + 45*30/600) = 3 and row
        ' Int(1 + 70*20/600) = 3.
        iii = Form1.ux * Form1.vy - Form1.vx * Form1.uy
        x_ = bx - Form1.corner_x(1)
        y_ = by - Form1.corner_y(1)
        jjj = Int(1 + ((x_ * Form1.vy - y_ * Form1.vx) / iii))
        Dim kkk As Double
        '
        kkk = Int(1 + (((0 - x_) * Form1.uy + y_ * Form1.ux) / iii))
        '
        '  行列番号を返します   '
        '
        get_no_of_cell.cell_i = jjj
        get_no_of_cell.cell_j = kkk

    End Function
    ''' <summary>
    ''' Inverse of get_no_of_cell, giving a cell's top-left corner in image pixels. Columns up to
    ''' TextBox9 + 1 are accepted, so the right edge of the last column can be located; any cell
    ''' outside the range returns (0, 0). With the vectors above, cell (3, 3) lies at corner 1 plus
    ''' (40, 60).
    ''' </summary>
    Private Function get_Bit_zahyou(ByVal cell As cell_poit) As Bit_zahyou
        get_Bit_zahyou.b_x = 0
        get_Bit_zahyou.b_y = 0
        '
        '　行列番号から座標へ変換します
        '
        If cell.cell_i < 1 Or cell.cell_j < 1 Or cell.cell_i > 1 + Val(Form1.TextBox9.Text) Or
            cell.cell_j > Val(Form1.TextBox8.Text) Then Exit Function
        get_Bit_zahyou.b_x = Form1.corner_x(1) + Form1.ux * (cell.cell_i - 1) + Form1.vx * (cell.cell_j - 1)
        get_Bit_zahyou.b_y = Form1.corner_y(1) + Form1.uy * (cell.cell_i - 1) + Form1.vy * (cell.cell_j - 1)
    End Function
    ''' <summary>
    ''' Returns the first group whose field range contains the field at this cell, or 0 when the
    ''' cell is not an answer field or belongs to no group.
    ''' </summary>
    Private Function get_g_no(cp As cell_poit) As Integer
        '
        '　座標から所属するグループ番号を求めます
        '
        Dim ia As Integer
        Dim kai_no As Integer
        get_g_no = 0
        kai_no = get_kaitouran_no(cp)           ' 　行列番号から解答欄番号を求める
        If kai_no = 0 Then Exit Function
        For ia = 1 To l_groupe_count
            If kai_no >= l_groupe(ia, 1) And kai_no <= l_groupe(ia, 2) Then
                get_g_no = ia
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Top-left pixel corner of an answer field. The column block is ray = Int((n-1)/(TextBox8-3))
    ''' + 1, its left grid column comes from border_x(ray, 1), and the field sits two rows below the
    ''' top. With TextBox8 = 13, field 14 is the fourth field of block 2, on grid row 6.
    ''' </summary>
    Private Function get_kaitou_ran_Bit_zahyou(kaitou_no As Integer) As Bit_zahyou
        '
        '   解答欄番号から座標を求めます
        '
        Dim cp As cell_poit
        Dim ia As Integer
        ia = kaitou_no
        Dim ray As Integer
        '特定のray
        ray = Int((ia - 1) / (Val(Form1.TextBox8.Text) - 3)) + 1
        ia = Form1.border_x(ray, 1)

        Dim kai As Integer
        kai = kaitou_no - (ray - 1) * (Val(Form1.TextBox8.Text) - 3)
        cp.cell_i = ia
        cp.cell_j = kai + 2

        get_kaitou_ran_Bit_zahyou = get_Bit_zahyou(cp)      '　行列番号から座標を求める

    End Function
    ''' <summary>
    ''' Bottom-right pixel corner of an answer field: the same block and row as
    ''' get_kaitou_ran_Bit_zahyou, but one grid column past border_x(ray, 2) and one row lower, so
    ''' field 14 above ends at row 7.
    ''' </summary>
    Private Function get_kaitou_ran_bit_r_zahyou(kaitou_no As Integer) As Bit_zahyou
        '
        '   解答欄番号から座標を求めます
        '
        Dim cp As cell_poit
        Dim ia As Integer
        ia = kaitou_no
        Dim ray As Integer
        '特定のray
        ray = Int((ia - 1) / (Val(Form1.TextBox8.Text) - 3)) + 1
        ia = Form1.border_x(ray, 2) + 1

        Dim kai As Integer
        kai = kaitou_no - (ray - 1) * (Val(Form1.TextBox8.Text) - 3) + 1
        cp.cell_i = ia
        cp.cell_j = kai + 2

        get_kaitou_ran_bit_r_zahyou = get_Bit_zahyou(cp)		'　行列番号から座標を求める
    End Function
    ''' <summary>
    ''' An out-of-range group number returns an all-zero rectangle, which is what the Paint handler
    ''' gets once a cancelled selection has set groupe01 and groupe02 to 0.
    ''' </summary>
    Private Function get_g_rect(gn As Integer) As Groupe_rect
        '
        '   グループ番号から四角形(座標)を求めます
        '
        If gn <= 0 Or gn > l_groupe_count Then Exit Function
        Dim kai_no As Integer

        kai_no = l_groupe(gn, 1)
        '
        '   解答欄番号から座標を求めます
        '
        Dim b0 As Bit_zahyou
        b0 = get_kaitou_ran_Bit_zahyou(kai_no)      '　解答欄番号から座標を求める
        kai_no = l_groupe(gn, 2)
        Dim b1 As Bit_zahyou
        b1 = get_kaitou_ran_bit_r_zahyou(kai_no)      '　解答欄番号から座標を求める
        get_g_rect.g_x0 = b0.b_x
        get_g_rect.g_x1 = b1.b_x
        get_g_rect.g_y0 = b0.b_y
        get_g_rect.g_y1 = b1.b_y

    End Function
    ''' <summary>
    ''' Inverse of get_kaitou_ran_Bit_zahyou. Rows 1 and 2 and rows from TextBox8 down are never
    ''' answer fields, which leaves TextBox8 - 3 fields per block; block 2, row 6 with TextBox8 = 13
    ''' gives 10 + 4 = 14. A column outside every border_x range gives 0.
    ''' </summary>
    Private Function get_kaitouran_no(cell As cell_poit) As Integer
        Dim max_suu As Integer
        Dim max_r As Integer
        '
        '   行列番号から解答欄番号を求めます
        '
        Dim ii As Integer
        max_suu = Val(Form1.TextBox8.Text)
        max_r = Val(Form1.TextBox9.Text)
        get_kaitouran_no = 0
        '
        '   行番号のチェック（上下2行はヒント欄を想定)
        '
        If cell.cell_j <= 2 Or cell.cell_j >= max_suu Then Exit Function

        max_suu = max_suu - 3
        For ii = 1 To Form1.border_count
            If Form1.border_x(ii, 1) <= cell.cell_i And cell.cell_i <= Form1.border_x(ii, 2) Then
                Exit For
            End If
        Next
        ' After a For loop runs to completion ii is border_count + 1, so this detects that no
        ' block matched.
        If ii > Form1.border_count Then Exit Function
        get_kaitouran_no = (ii - 1) * max_suu + cell.cell_j - 2
    End Function
    ''' <summary>
    ''' Starts a selection. A press outside the sheet clears the pending written box and ends here;
    ''' the "down" check tests only the sheet bounds. With RadioButton1 unchecked, a left press on
    ''' an ungrouped cell only arms mouse_down and a press on a group cancels. Otherwise a left
    ''' press on a group starts a highlight: a plain click sets paint_flg 1, and a shift or control
    ''' click starts or completes a pair.
    ''' </summary>
    Private Sub pctSource_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pctSource00.MouseDown
        '
        ' 解答欄内のマウスダウンなら処理する
        '
        If yohaku_nai(e.X, e.Y, "down") = False Then
            mouse_down = False
            haiten_place.g_x0 = 0 : haiten_place.g_x1 = 0 : haiten_place.g_y0 = 0 : haiten_place.g_y1 = 0
            kijutu_waku_sinki_x1 = 0 : kijutu_waku_sinki_y1 = 0
            Exit Sub
        Else
            mouse_down = True
        End If
        Dim kl, sft, ion, iof As Short
        If RadioButton1.Checked = False And e.Button = Windows.Forms.MouseButtons.Left Then
            groupe_handle1 = 0
            Dim kouchi As Boolean = False
            If kouchi = False Then
                start_cell = get_no_of_cell(e.X, e.Y)   ' 座標から行列番号を取得します
                end_cell = start_cell
                groupe_handle1 = get_g_no(start_cell)
                If groupe_handle1 = 0 Then      '
                    mouse_down = True           ' マウス下ボタンの検出
                Else
                    start_cell.cell_i = 0
                    start_cell.cell_j = 0
                    end_cell = start_cell
                    groupe_handle2 = 0
                    groupe_handle1 = 0
                End If
            End If
        Else            '右側のシートがクリックされている時はマークしない
            haiten_place.g_x0 = 0 : haiten_place.g_x1 = 0 : haiten_place.g_y0 = 0 : haiten_place.g_y1 = 0
            If e.Button = Windows.Forms.MouseButtons.Left Then  '　左ボタンダウンの検出
                ' GetAsyncKeyState sets the sign bit of its Short result while the key is down, so
                ' the plain-click test below requires all four values to be non-negative.
                sft = GetAsyncKeyState(Keys.LShiftKey)
                ion = GetAsyncKeyState(Keys.RShiftKey)
                kl = GetAsyncKeyState(Keys.LControlKey)
                iof = GetAsyncKeyState(Keys.RControlKey)
                start_cell = get_no_of_cell(e.X, e.Y)   ' 座標から行列番号を取得します
                end_cell = start_cell
                groupe_handle1 = get_g_no(start_cell)

                If groupe_handle1 > 0 Then          ' click した所がグループなら反転する

                    groupe_handle2 = groupe_handle1
                    groupe01 = groupe_handle1          ' shift+クリックの時作業用
                    groupe02 = groupe_handle2
                    If sft >= 0 And ion >= 0 And kl >= 0 And iof >= 0 Then
                        paint_flg = 1       ' click
                        pctSource00.Refresh()
                    Else
                        ' The first modified click after a plain click remembers its group in
                        ' tmp_groupe_handle (paint_flg 2). Once paint_flg is 2 or 3, every further
                        ' modified click pairs the current group with that remembered one
                        ' (paint_flg 3).
                        If paint_flg < 2 Then

                            paint_flg = 2       ' shift+click 1回目
                            groupe01 = groupe_handle1          ' shift+クリックの時作業用
                            groupe02 = groupe_handle2
                            tmp_groupe_handle = groupe01
                            pctSource00.Refresh()
                        Else
                            paint_flg = 3       '  shift+click 2回目
                            groupe01 = tmp_groupe_handle
                            groupe02 = groupe_handle1
                            pctSource00.Refresh()
                        End If
                        '
                    End If

                Else        'クリックグループ以外の場所
                    '
                    '
                End If
                '
            Else '　右クリックならクリア

            End If
        End If
        pctSource00.Refresh()
    End Sub
    '
    '   解答欄内の矢印なら処理しない(Falseを返す)
    '
    Private Function yohaku_nai(e_x As Integer, e_y As Integer, flg_mouse As String) As Boolean
        Dim bito As Integer

        Dim oi As Double = pctSource00.Image.Width / pctSource00.Width
        Dim oj As Double = pctSource00.Image.Height / pctSource00.Height

        ' Doubling the scaled point compares it against corner sums instead of halving the sums: a
        ' left edge at (100 + 104)/2 = 102 image pixels rejects any point left of 102.
        If e_x * 2 * oi < Form1.corner_x(1) + Form1.corner_x(2) Or
            e_x * 2 * oi > Form1.corner_x(3) + Form1.corner_x(4) Then Return False
        If e_y * 2 * oj < Form1.corner_y(1) + Form1.corner_y(4) Or
            e_y * 2 * oj > Form1.corner_y(3) + Form1.corner_y(2) Then Return False

        If flg_mouse = "move" And kijutu_waku_count > 0 Then
            '
            '   記述枠との判定を行う
            '
            Dim yx, yy As Double    ' 記述欄の位置
            Dim by, bx As Double        ' マウスボタンダウンの行列別の幅と高さ
            by = (Form1.corner_y(2) - Form1.corner_y(1)) / Val(Form1.TextBox8.Text)
            bx = (Form1.corner_x(4) - Form1.corner_x(1)) / Val(Form1.TextBox9.Text)
            ' Pointer position in cell units from the left and top edge midpoints; with 25 px
            ' columns, 62.5 image px from the left edge is 2.5. Box edges are exclusive, so a
            ' point exactly on an edge is outside.
            yx = (oi * e_x - (Form1.corner_x(1) + Form1.corner_x(2)) / 2) / bx
            yy = (oj * e_y - (Form1.corner_y(1) + Form1.corner_y(4)) / 2) / by
            If kijutu_waku_count > 0 Then
                For bito = 1 To kijutu_waku_count
                    If yx > kijutuwaku_x_1(bito) And yx < kijutuwaku_x_2(bito) Then
                        If yy > kijutuwaku_y_1(bito) And yy < kijutuwaku_y_2(bito) Then
                            Return False        '記述枠内
                        End If
                    End If
                Next
            End If
            start_cell = get_no_of_cell(e_x, e_y)   ' 座標から行列番号を取得します
            end_cell = start_cell
            groupe_handle1 = get_g_no(start_cell)
            ' Ungrouped cells count as free space (True); a grouped cell returns False and clears
            ' the handles, so callers treat groups the same as written boxes.
            If groupe_handle1 = 0 Then      ' マウス下ボタンの検出
                Return True
            Else
                start_cell.cell_i = 0 : start_cell.cell_j = 0 : end_cell = start_cell : groupe_handle2 = 0 : groupe_handle1 = 0
                Return False        ' グループ解答欄内
            End If
        Else
            Return True
        End If
    End Function
    ' マウスムーブの検出
    '
    Private Sub pctSource00_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pctSource00.MouseMove
        Dim shel As Boolean = RadioButton1.Checked      ' True なら数字マークならTrue
        Dim kai1, kai2 As Integer
        Dim kl, sft, ion, iof As Short
        ' Key states are read once per move; in group mode, holding any shift or control key drops
        ' both handles and leaves without repainting, leaving those selections to the click
        ' handlers.
        sft = GetAsyncKeyState(Keys.LShiftKey)
        ion = GetAsyncKeyState(Keys.RShiftKey)
        kl = GetAsyncKeyState(Keys.LControlKey)
        iof = GetAsyncKeyState(Keys.RControlKey)
        mouse_shft_down_width = 0
        If shel = True Then
            '
            '   グループマークの場合の処理を行う
            '
            If sft < 0 Or ion < 0 Or kl < 0 Or iof < 0 Then
                groupe_handle2 = 0 : groupe_handle1 = 0 : Exit Sub
            End If
            If mouse_down = False Then groupe_handle2 = 0 : groupe_handle1 = 0 : Exit Sub
            haiten_place.g_x0 = 0 : haiten_place.g_x1 = 0 : haiten_place.g_y0 = 0 : haiten_place.g_y1 = 0
            If e.Button = Windows.Forms.MouseButtons.Left Then
                start_cell = get_no_of_cell(e.X, e.Y)   ' 座標から行列番号を取得します
                end_cell = start_cell
                groupe_handle2 = get_g_no(start_cell)
            End If
            ' no_groupe_handle2 keeps the last ungrouped cell passed over.
            If groupe_handle2 = 0 Then
                start_cell = get_no_of_cell(e.X, e.Y)   ' 座標から行列番号を取得します
                end_cell = start_cell
                no_groupe_handle2 = end_cell
            End If

            paint_flg = 1       ' マークペイント
            groupe01 = groupe_handle1          ' shift+クリックの時作業用
            groupe02 = groupe_handle2
            ' Field numbers per column block here use TextBox13 - 3. A drag whose start group
            ' begins and end group ends in different blocks is dropped: with 10 per block, start
            ' field 8 is block 0 and end field 14 block 1, so both handles and groupe01/02 become
            ' 0.
            Dim n As Integer = Val(Form1.TextBox13.Text) - 3
            kai1 = Int((l_groupe(groupe_handle1, 1) - 1) / n)   ' 行列から行No.を求める
            kai2 = Int((l_groupe(groupe_handle2, 2) - 1) / n)
            If kai1 <> kai2 Then groupe_handle1 = 0 : groupe_handle2 = 0 : groupe01 = groupe_handle1 : groupe02 = groupe_handle2
        Else
            '
            '   記述マークの場合の処理を行う
            '
            If (yohaku_nai(e.X, e.Y, "move") = False Or yohaku_nai(e.X, kijutu_waku_sinki_y1, "move") = False) And mouse_down = True Then
                pctSource00.Refresh()
                Exit Sub
            End If
            ' The check above only repaints when, during a drag, the pointer or the pointer's x at
            ' the box's starting y is over a written box or a group. Otherwise the box's far
            ' corner follows the pointer, clamped in display pixels: x no further right than 10 px
            ' left of the right edge midpoint, y no lower than one row plus 5 px above the bottom
            ' edge midpoint.
            If kijutu_waku_sinki_x1 > 0 And kijutu_waku_sinki_y1 > 0 And paint_flg >= 0 And mouse_down = True Then
                Dim dox As Double = pctSource00.Width / pctSource00.Image.Width      'ズームの幅と高さの比率
                Dim doy As Double = pctSource00.Height / pctSource00.Image.Height
                Dim ooy As Integer = doy * (Form1.corner_y(3) - Form1.corner_y(4)) / Val(Form1.TextBox8.Text)      ' 　　　　　　　　
                Dim oox As Integer = dox * (Form1.corner_x(3) + Form1.corner_x(4)) / 2
                Dim ooy_c As Integer = doy * (Form1.corner_y(3) + Form1.corner_y(2)) / 2    '  枠のY座標の位置
                If e.X > oox - 10 Then          '　枠のX座標の位置
                    kijutu_waku_sinki_x2 = oox - 10
                Else
                    kijutu_waku_sinki_x2 = e.X
                End If

                If e.Y > ooy_c - ooy - 5 Then
                    kijutu_waku_sinki_y2 = ooy_c - ooy - 5
                Else
                    kijutu_waku_sinki_y2 = e.Y
                End If
            End If

        End If
        pctSource00.Refresh()
    End Sub
    '   既存グループの描写
    Private Sub disp_groupe()
        '   l_groupe()を読み込んで赤枠で描く
        Dim gno As Integer
        ' Redraws every stored group with a positive code onto a fresh copy of Form1's sheet image
        ' and shows that copy in pctSource00. A group inside one column block gets one rectangle;
        ' a group running into the next block gets two rectangles joined by a line, found by
        ' temporarily rewriting the group's start and end in l_groupe and calling get_g_rect for
        ' each part. The score text goes at each group's top-left.
        Dim i1, i2, j1, j2, i3, j3 As Single
        Dim k0 As Integer
        Dim w_kai As Integer
        Dim w_kai1, w_kai2, w_kai_end As Integer
        Dim kai1, kai2 As Integer
        Dim num As Integer
        Dim w_str As String
        Dim tok_x As Integer
        Dim tok_y As Integer
        Dim nn As Integer
        '   マークペインターの設定
        '
        Dim pen_rivs As New Pen(Color.Green)
        Dim pen_my As New Pen(Color.Lime)
        Dim Myp As New Pen(Color.OrangeRed)
        Dim by, bx As Double
        Dim moji As New Font("ＭＳ ゴシック", 9, FontStyle.Bold)
        paint_flg = 0
        pen_my.Width = 4
        pen_rivs.Width = 4
        Myp.Width = 4
        ' Restarts from Form1's unmarked image on each call, so earlier outlines never accumulate.
        pctSource00.Image = Form1.pctSource.Image
        pctSource00.BackColor = Color.White
        If flg Then
            bmp.Dispose()
        End If
        bmp = New Bitmap(pctSource00.Image)
        flg = True
        With System.Drawing.Graphics.FromImage(bmp)
            '　　　　
            by = (Form1.corner_y(2) - Form1.corner_y(1)) / Val(Form1.TextBox8.Text)      ' 行×列の短形行
            bx = (Form1.corner_x(4) - Form1.corner_x(1)) / Val(Form1.TextBox9.Text)
            ' Scales the font so text height follows the row height: a 9 pt font 12 px tall with
            ' 30 px rows gives Int(9*30/12 + 0.5) = 23 pt.
            nn = Int(9 * by / moji.Height + 0.5)
            moji.Dispose()
            moji = New Font("ＭＳ ゴシック", nn, FontStyle.Bold)

            bai = 1
            num = 0
            ' Pen width follows the image-to-display ratio so the outline stays about 3.5 display
            ' pixels wide: a 2000 px image shown 1000 px wide gives 7, halved to 3.5 on the first
            ' redraw after Form_ini.
            pen_rivs.Width = Int(3.5 * (bmp.Width / pctSource00.Width) + 0.5)
            If pen_halved_flg = 0 Then
                pen_halved_flg = 1
                pen_rivs.Width = pen_rivs.Width / 2
            End If
            '
            '   正解グループの表示
            '
            Dim m As Integer = Val(Form1.TextBox13.Text) - 3
            For gno = 1 To l_groupe_count
                ' Only positive codes are drawn; End_ still exports groups with code 0.
                If l_groupe(gno, 3) <= 0 Then Continue For      '     削除グループは描かない 2020/4/2
                Dim rect As Groupe_rect
                rect = get_g_rect(gno)
                j1 = Int(rect.g_y0)
                i1 = Int(rect.g_x0 + 0.2 * bx)         ' 囲みの横の幅を狭くする
                j2 = Int(rect.g_y1 - rect.g_y0)
                i2 = Int(rect.g_x1 - rect.g_x0 - 0.2 * bx) ' 囲み幅調整
                '
                '   列ごとに分ける
                '
                kai1 = m + (m * Int((l_groupe(gno, 1) - 1) / m))
                kai2 = m * Int((l_groupe(gno, 2) - 1) / m)
                If kai1 <= kai2 Then
                    '
                    '   囲み範囲の行組み立ておよび座標の採取
                    '
                    w_kai1 = l_groupe(gno, 1)
                    w_kai2 = m + Int((w_kai1 - 1) / m) * m      '　列の最大行数　(ルール上tttは3まで）
                    w_kai_end = l_groupe(gno, 2)
                    ' First part: the run of fields holding "1" from the group start to the block
                    ' end. The group end is set to the last such field (k0) before get_g_rect, and
                    ' i3, j3 keep that rectangle's top-right corner for the joining line.
                    For w_kai = w_kai1 To w_kai2    '　行
                        w_str = Form1.ListBox1.Items(w_kai - 1)
                        If InStr(w_str, "1") = 0 Then
                            l_groupe(gno, 2) = w_kai - 1
                            k0 = w_kai - 1
                            rect = get_g_rect(gno)      '次の位置
                            j1 = Int(rect.g_y0)
                            i1 = Int(rect.g_x0 + 0.2 * bx)
                            tok_x = i1 + (bx / 2)
                            tok_y = j1 + 1
                            j2 = Int(rect.g_y1 - rect.g_y0) - pen_my.Width / 2
                            i2 = Int(rect.g_x1 - rect.g_x0 - 0.2 * bx)
                            pen_my.Color = Color.Lime
                            pen_my.Width = pen_rivs.Width
                            i3 = i1 + i2        ' 前の解答欄の右端
                            j3 = j1
                            j1 = j1 + (pen_my.Width / 2)
                            .DrawRectangle(pen_my, i1, j1, i2, j2)
                            Exit For
                        ElseIf w_kai = w_kai2 Then
                            l_groupe(gno, 2) = w_kai
                            rect = get_g_rect(gno)      '次の位置
                            j1 = Int(rect.g_y0)
                            i1 = Int(rect.g_x0 + 0.2 * bx)
                            j2 = Int(rect.g_y1 - rect.g_y0)
                            i2 = Int(rect.g_x1 - rect.g_x0 - 0.2 * bx)
                            pen_my.Color = Color.Lime
                            pen_my.Width = pen_rivs.Width
                            i3 = i1 + i2        ' 前の解答欄の右端
                            j3 = j1
                            j1 = j1 + (pen_my.Width / 2)
                            j2 = j2 - (pen_my.Width / 2)
                            .DrawRectangle(pen_my, i1, j1, i2, j2)
                            k0 = w_kai
                            tok_x = i1 + (bx / 2)
                            tok_y = j1 + 1
                            Exit For
                        End If
                    Next
                    ' Second part: the start moves to the first field of the end's block, then to
                    ' the first field there holding "1". Without one, start and end revert to the
                    ' first part (w_kai1, k0); otherwise the end becomes the last field of that
                    ' run, capped at the original end.
                    l_groupe(gno, 2) = w_kai_end       'グループの最終行に戻す
                    w_kai1 = l_groupe(gno, 1)
                    w_kai2 = 1 + m * Int((w_kai_end - 1) / m)    ' 列の最小行数
                    l_groupe(gno, 1) = w_kai2
                    For w_kai = w_kai2 To w_kai_end               '　行  グループ開始行
                        w_str = Form1.ListBox1.Items(w_kai - 1)
                        If InStr(w_str, "1") > 0 Then Exit For
                    Next
                    If w_kai = w_kai_end + 1 Then
                        l_groupe(gno, 1) = w_kai1
                        l_groupe(gno, 2) = k0
                    Else
                        l_groupe(gno, 1) = w_kai
                        For w_kai2 = w_kai To w_kai_end               '　行  グループ開始行
                            w_str = Form1.ListBox1.Items(w_kai2 - 1)
                            If InStr(w_str, "1") = 0 Then Exit For
                        Next

                        If w_kai2 = w_kai_end + 1 Then
                            l_groupe(gno, 2) = w_kai_end
                        Else
                            l_groupe(gno, 2) = w_kai2 - 1
                        End If
                    End If
                    '
                    '   次の列の囲みを描く
                    '
                    rect = get_g_rect(gno)
                    j1 = Int(rect.g_y0)
                    i1 = Int(rect.g_x0 + 0.2 * bx)
                    j2 = Int(rect.g_y1 - rect.g_y0)
                    i2 = Int(rect.g_x1 - rect.g_x0 - 0.2 * bx)
                    pen_my.Width = pen_rivs.Width
                    j1 = j1 + (pen_my.Width / 2)
                    j2 = j2 - (pen_my.Width / 2)
                    .DrawRectangle(pen_my, i1, j1, i2, j2)
                    paint_flg = 0
                    ' Only the start is put back here; column 2 keeps the end computed just above.
                    l_groupe(gno, 1) = w_kai1
                    .DrawLine(pen_my, i3, j3, i1, j1)
                Else
                    '
                    '   同じ列の場合
                    '
                    rect = get_g_rect(gno)
                    j1 = Int(rect.g_y0)
                    i1 = Int(rect.g_x0 + 0.2 * bx)         ' 囲みの横の幅を狭くする
                    j2 = Int(rect.g_y1 - rect.g_y0)
                    i2 = Int(rect.g_x1 - rect.g_x0 - 0.2 * bx) ' 囲み幅調整
                    tok_x = i1 + (bx / 2)
                    tok_y = j1 + 2
                    j1 = j1 + (pen_my.Width / 2)
                    j2 = j2 - (pen_my.Width / 2)
                    .DrawRectangle(pen_rivs, i1, j1, i2, j2)
                    i1 = i1 + (i2 * 0.5)
                    j1 = j1 + pen_rivs.Width
                End If
                '   許容点を下に書く
                num = l_groupe(gno, 3)

                ' Decodes the score code into text: 10000+x shows x each, 20000+x x for both
                ' together, 22000+x x each of three, 24000+x x for three together, and any other
                ' value is shown as the number itself; 20006 reads as 6 for both.
                If num >= 10000 And num < 22000 Then
                    If num < 20000 Then 'グループ
                        .DrawString("★交換可", moji, Brushes.Blue, tok_x, tok_y)
                        .DrawString("それぞれ" + RTrim(LTrim(Str(num - 10000))), moji, Brushes.Red, tok_x, tok_y + 0.8 * by)
                    Else
                        .DrawString("★交換可", moji, Brushes.Blue, tok_x, tok_y)
                        .DrawString(" 両方で" + RTrim(LTrim(Str(num - 20000))), moji, Brushes.Red, tok_x, tok_y + 0.8 * by)
                    End If
                Else
                    If num >= 22000 Then
                        If num >= 24000 Then
                            .DrawString("◆交換可", moji, Brushes.Blue, tok_x, tok_y)
                            .DrawString("３つで" + RTrim(LTrim(Str(num - 24000))), moji, Brushes.Red, tok_x, tok_y + 0.8 * by)
                        Else
                            .DrawString("◆交換可", moji, Brushes.Blue, tok_x, tok_y)
                            .DrawString("それぞれ" + RTrim(LTrim(Str(num - 22000))), moji, Brushes.Red, tok_x, tok_y + 0.8 * by)
                        End If
                    Else
                        .DrawString(RTrim(LTrim(Str(num))), moji, Brushes.Red, tok_x, tok_y)
                    End If
                End If
            Next
            nn = Int(10.2 * by / moji.Height + 0.5)
            moji.Dispose()
            moji = New Font("ＭＳ ゴシック", nn, FontStyle.Bold)
            .Dispose()
        End With
        ' flg is cleared only after bmp is in place, so the Paint handler skips drawing while the
        ' image is being rebuilt.
        pctSource00.Image = bmp
        flg = False
        Myp.Dispose()
        pen_rivs.Dispose()
        pen_my.Dispose()
        moji.Dispose()

    End Sub
    '   マウスアップの検出
    Private Sub pctSource00_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pctSource00.MouseUp
        ' Completes a selection and applies a score. After checks that offer to restore excluded
        ' fields in the range, Dialog1 asks for a score: -7777 clears the fields' marks and then
        ' acts like -999, -999 splits the range into single-field groups with code 0, and any
        ' other value merges groups groupe_handle1 to groupe_handle2 into one group with that
        ' code. The work arrays here hold up to 333 groups.
        Const max_number_of_groupe_cells = 333
        Dim groupe_cells(max_number_of_groupe_cells, 3) As Integer
        Dim ii, jj, kk, ll, ncell, nfirst, nend, k0, msgbox_buff As Integer
        Dim str_array As String
        Dim res As DialogResult
        Dim n As Integer = Val(Form1.TextBox13.Text) - 3
        mouse_down = False '
        If groupe_handle1 = 0 Then Exit Sub     '　グループ化でない時は終了
        Dialog1.RadioButton5.Checked = True '   削除の時は削除を選ぶ。
        ' A shift or control pair is accepted only when the second group starts in the block right
        ' after the first group's block: with n = 10, starts 5 and 15 give 10 = 10, while 5 and 25
        ' give 10 and 20 and the pair is dropped.
        If paint_flg = 3 Then
            groupe_handle1 = groupe01 : groupe_handle2 = groupe02
            Dim n1, n2 As Integer
            n1 = l_groupe(groupe01, 1)
            n2 = l_groupe(groupe02, 1)
            If n + (n * Int((n1 - 1) / n)) <> n * Int((n2 - 1) / n) Then
                paint_flg = 1       ' click
                Exit Sub
            End If
        End If
        '       座標から行列を求める
        haiten_place.g_x0 = 0 : haiten_place.g_x1 = 0 : haiten_place.g_y0 = 0 : haiten_place.g_y1 = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then  '　左ボタンダウンの検出
            start_cell = get_no_of_cell(e.X, e.Y)   ' 座標から行列番号を取得します
            end_cell = start_cell
            groupe_handle2 = get_g_no(start_cell)
            ' A drag upwards ends on the earlier group, so the two are swapped to keep handle1 first.
            If groupe_handle2 > 0 And groupe_handle2 < groupe_handle1 Then ll = groupe_handle1 : groupe_handle1 = groupe_handle2 : groupe_handle2 = ll
            ' Scans the fields of the selection; a row whose ListBox1 text has Val 0 counts as
            ' excluded from scoring.
            ncell = l_groupe(groupe_handle1, 1)
            nend = l_groupe(groupe_handle2, 2)
            For nfirst = ncell To nend     '　アンドゥー指示
                str_array = Form1.ListBox1.Items(nfirst - 1)      '　アンドゥー指示
                If Val(str_array) = 0 Then
                    If n + (n * Int((l_groupe(groupe_handle1, 1) - 1) / n)) <> _
                        n + (n * Int((l_groupe(groupe_handle2, 2) - 1) / n)) Then
                        ' Across columns, the prompt comes only when a row below it, up to the end
                        ' of its column (k0), is still scored.
                        k0 = n + n * Int((nfirst - 1) / n)
                        For ll = nfirst To k0
                            str_array = Form1.ListBox1.Items(ll - 1)      '　アンドゥー指示
                            If Val(str_array) > 0 Then
                                msgbox_buff = MsgBox("配点箇所から除外(消去)されています。" + vbCrLf + "設定を元に戻し、配点できるようにしますか?　戻すなら「はい」をクリックしてください。", vbYesNo)
                                ' On Yes (6) the row is copied back from ListBox2 and the loop
                                ' counter steps back one, so the next pass rechecks the restored
                                ' row. On No the selection is cancelled the same way as Dialog1's
                                ' Cancel.
                                If msgbox_buff = 6 Then
                                    Form1.ListBox1.Items(nfirst - 1) = Form1.ListBox2.Items(nfirst - 1)
                                    nfirst = nfirst - 1     '　同じ行をもう一度調べる
                                    Exit For
                                Else
                                    groupe_handle2 = 0
                                    paint_flg = 1
                                    c_flg = "CCCCCC"
                                    set_sum()
                                    pctSource00.Refresh()
                                    Exit Sub
                                End If
                            End If
                        Next
                    Else        '　列が違う時　2015/6/30
                        ' Inside a single block every excluded field in the range triggers the
                        ' prompt.
                        msgbox_buff = MsgBox("配点箇所から除外(消去)されています。" + vbCrLf + "設定を元に戻し、配点できるようにしますか?　戻すなら「はい」をクリックしてください。", vbYesNo)
                        If msgbox_buff = 6 Then
                            Form1.ListBox1.Items(nfirst - 1) = Form1.ListBox2.Items(nfirst - 1)
                            nfirst = nfirst - 1     '　同じ行をもう一度調べる
                        Else
                            groupe_handle2 = 0
                            paint_flg = 1
                            c_flg = "CCCCCC"
                            set_sum()
                            pctSource00.Refresh()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' After the first click of a shift or control pair nothing is scored; the second click
            ' completes the pair.
            If paint_flg = 2 Then Exit Sub
            If groupe_handle2 > 0 Then
                '
                '  (OR配点の追求)
                '
                ncell = 0   '　OR配点のため2015.12.28
                ' Counts the fields holding "1"; only a count of 2 or 3 enables the OR options,
                ' and the label shows that count, e.g. "×3".
                For nfirst = l_groupe(groupe_handle1, 1) To l_groupe(groupe_handle2, 2)
                    If InStr(1, Form1.ListBox1.Items(nfirst - 1), "1") > 0 Then
                        ncell = ncell + 1
                    End If
                Next
                If ncell = 2 Or ncell = 3 Then
                    Dialog1.RadioButton3.Enabled = True         'OR指定が可能か              
                    Dialog1.RadioButton4.Enabled = True
                    Dialog1.TextBox2.Enabled = True
                    Dialog1.TextBox3.Enabled = True
                    Dialog1.RadioButton4.Text = "(OR配点) " + RTrim(LTrim(Str(ncell))) + "つ正解で配点→"
                    Dialog1.Label5.Text = "×" + RTrim(LTrim(Str(ncell)))
                Else
                    Dialog1.RadioButton3.Enabled = False          'OR指定が不可能
                    Dialog1.RadioButton4.Enabled = False
                    Dialog1.TextBox2.Enabled = False
                    Dialog1.TextBox3.Enabled = False
                End If
                pctSource00.Refresh()

                Dialog1.RadioButton1.Checked = True
                Dialog1.TextBox1.Text = ""
                Dialog1.TextBox2.Text = ""

                Dialog1.TextBox1.Focus()
                Dialog1.TextBox1.SelectAll()        ' アクティブに
                ' shft_count = 1 bypasses the dialog and scores the selection as 1 point.
                If shft_count <> 1 Then
                    res = Dialog1.ShowDialog()
                Else
                    Dialog1.TextBox1.Text = "1"
                    res = DialogResult.OK
                End If
                If res = DialogResult.Cancel Then       '　ダイヤログでCancelを選んだとき
                    groupe_handle2 = 0
                    paint_flg = 1
                    c_flg = "CCCCCC"
                    set_sum()
                    pctSource00.Refresh()
                    Exit Sub        '
                End If

                c_flg = ""
                ' Val of empty text is 0, so an empty entry merges the groups with code 0, which
                ' End_ keeps but disp_groupe does not draw.
                res = Val(Dialog1.TextBox1.Text)    ' 配点

                If res = -7777 Then
                    For nfirst = l_groupe(groupe_handle1, 1) To l_groupe(groupe_handle2, 2)
                        Form1.ListBox1.Items.Item(nfirst - 1) = "0000000000"
                    Next
                    res = -999
                End If
                ' Rebuilds the table in groupe_cells: groups before groupe_handle1 are copied as
                ' they are, every field from the first group's start to the last group's end
                ' becomes its own group with code 0, and the groups after groupe_handle2 follow.
                ' Copying stops at 333 entries.
                If res = -999 Then      '　除外指定の時

                    For ii = 1 To max_number_of_groupe_cells
                        groupe_cells(ii, 1) = 0 : groupe_cells(ii, 2) = 0
                        groupe_cells(ii, 3) = 0
                    Next
                    If groupe_handle1 > 1 Then
                        For ii = 1 To groupe_handle1 - 1
                            groupe_cells(ii, 1) = l_groupe(ii, 1) : groupe_cells(ii, 2) = l_groupe(ii, 2)
                            groupe_cells(ii, 3) = l_groupe(ii, 3)
                        Next
                    End If
                    jj = groupe_handle1
                    For kk = l_groupe(groupe_handle1, 1) To l_groupe(groupe_handle2, 2)
                        groupe_cells(jj, 1) = kk : groupe_cells(jj, 2) = kk
                        groupe_cells(jj, 3) = 0
                        jj = jj + 1            '
                        If jj > max_number_of_groupe_cells Then Exit For
                    Next
                    If groupe_handle2 < max_number_of_groupe_cells Then
                        ii = groupe_handle2 + 1
                        For ll = jj To max_number_of_groupe_cells
                            groupe_cells(ll, 1) = l_groupe(ii, 1) : groupe_cells(ll, 2) = l_groupe(ii, 2)
                            groupe_cells(ll, 3) = l_groupe(ii, 3)
                            ii = ii + 1
                            If ii > max_number_of_groupe_cells Then Exit For
                        Next
                    End If
                    ' New count = old count + fields in range - groups replaced: groups 2..3
                    ' covering fields 3..7 in a table of 5 give 5 + (7 - 3) - (3 - 2) = 8, five
                    ' single fields in place of two groups.
                    l_groupe_count = l_groupe_count + l_groupe(groupe_handle2, 2) - l_groupe(groupe_handle1, 1) - groupe_handle2 + groupe_handle1
                    For jj = 1 To max_number_of_groupe_cells
                        l_groupe(jj, 1) = groupe_cells(jj, 1) : l_groupe(jj, 2) = groupe_cells(jj, 2)
                        l_groupe(jj, 3) = groupe_cells(jj, 3)
                    Next
                    set_sum()
                    groupe_handle1 = 0 : groupe_handle2 = 0
                    mouse_down = False
                    disp_groupe()
                    pctSource00.Refresh()
                    Exit Sub
                End If
                ' Codes that are exactly 10000, 20000, 22000 or 24000 get the points from TextBox2
                ' or TextBox3 added, so 10000 with TextBox2 = "3" becomes 10003.
                If res >= 10000 Then
                    If res = 10000 Then
                        res = 10000 + Val(Dialog1.TextBox2.Text)    '  2020/4/2
                    End If

                    '2020/4/2
                    If res = 20000 Then
                        res = 20000 + Val(Dialog1.TextBox3.Text)    '  2020/4/2
                    End If

                    If res = 22000 Then
                        res = 22000 + Val(Dialog1.TextBox2.Text)    '  2020/4/2
                    End If

                    If res = 24000 Then
                        res = 24000 + Val(Dialog1.TextBox3.Text)    '  2020/4/2
                    End If

                    '2020/4/2
                End If

                ' Merge: group groupe_handle1 takes the code and the last group's end, and the
                ' later groups shift down by kk = groupe_handle2 - groupe_handle1. With 8 groups,
                ' merging 2..4 leaves 6, groups 5..8 becoming 3..6, and rows after the new count
                ' are zeroed up to 333.
                jj = l_groupe_count - (groupe_handle2 - groupe_handle1)
                kk = groupe_handle2 - groupe_handle1
                l_groupe(groupe_handle1, 3) = res
                l_groupe(groupe_handle1, 2) = l_groupe(groupe_handle2, 2)
                For ii = groupe_handle1 + 1 To jj
                    l_groupe(ii, 1) = l_groupe(ii + kk, 1)
                    l_groupe(ii, 2) = l_groupe(ii + kk, 2)
                    l_groupe(ii, 3) = l_groupe(ii + kk, 3)
                Next
                For ii = jj + 1 To max_number_of_groupe_cells
                    l_groupe(ii, 1) = 0 : l_groupe(ii, 2) = 0 : l_groupe(ii, 3) = 0
                Next
                l_groupe_count = jj
                disp_groupe()
                ' -999 marks the selection as used up, so the handles match no real group.
                groupe_handle1 = -999 : groupe_handle2 = -999
            End If
        End If
        mouse_down = False
        set_sum()
        pctSource00.Refresh()

    End Sub

    ''' <summary>
    ''' Adds all group scores and written-box scores into Label6. Exchangeable codes are expanded to
    ''' points: 10000+x counts 2x, 20000+x counts x, 22000+x counts 3x and 24000+x counts x, so
    ''' codes 5, 10003 and 22002 total 5 + 6 + 6 = 17. Codes below 10000, including negative ones,
    ''' are added as they are.
    ''' </summary>
    Private Sub set_sum()       '   得点欄
        Dim ii As Integer
        Dim tok As Integer = 0
        Dim p As Integer
        For ii = 1 To l_groupe_count
            p = l_groupe(ii, 3)
            If p >= 10000 Then
                If p >= 24000 Then
                    p = p - 24000
                Else
                    If p >= 22000 Then
                        p = 3 * (p - 22000)
                    Else
                        If p >= 20000 Then
                            p = p - 20000
                        Else
                            p = (p - 10000) * 2
                        End If
                    End If
                End If
            End If
            tok = tok + p
        Next
        For ii = 1 To kijutu_waku_count
            tok = tok + kijutu_tokuten(ii)
        Next

        Label6.Text = tok       ' 全部の得点　2020/4/2
    End Sub
    '   ペイントイベント
    Private Sub pctSource00_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pctSource00.Paint
        ' Draws the live selection and the written-answer boxes over the image that disp_groupe
        ' built, converting image pixels to display pixels with dox and doy. The first paint while
        ' Label14 reads "0" only resets the cursors and sets it to "1", so nothing is drawn on
        ' that pass.
        If Label14.Text = "0" Then  '　テストデータ読み込み後
            pctSource00.Cursor = Cursors.Default
            Me.Cursor = Cursors.Default
            Label14.Text = "1"
            Exit Sub
        End If
        Dim rect, rect2 As Groupe_rect
        Dim g As Graphics
        Dim dox As Double       'ズームの幅と高さの比率
        Dim doy As Double
        Dim by, bx As Single        ' マウスボタンダウンの行列別の幅と高さ
        Dim i1, i2, j1, j2 As Single
        Dim kl, kj As Single
        Dim sw, sh As Single
        Dim moji = New Font("ＭＳ ゴシック", 16, FontStyle.Bold)
        Dim frame_pen = New Pen(Color.FromArgb(255, 0, 100, 200))
        Dim pen_my = New Pen(Color.Lime)
        Dim kk, kv, kh As Integer
        Dim kai_sx, kai_sy As String
        Dim m As Integer = Val(Form1.TextBox13.Text) - 3    ' 一列の行数
        pen_my.Width = 3        ' マークの幅
        ' No drawing while disp_groupe is rebuilding bmp.
        If flg = True Then Exit Sub
        g = e.Graphics
        ' A cancelled selection clears groupe01 and groupe02 once, so the case 1 frame below
        ' shrinks to an all-zero rectangle at the origin.
        If c_flg = "CCCCCC" Then
            groupe01 = 0
            groupe02 = 0
            c_flg = ""
        End If
        dox = pctSource00.Width / pctSource00.Image.Width      'ズームの幅と高さの比率
        doy = pctSource00.Height / pctSource00.Image.Height
        by = (Form1.corner_y(2) - Form1.corner_y(1)) / Val(Form1.TextBox8.Text)      ' 行×列の短形行
        bx = (Form1.corner_x(4) - Form1.corner_x(1)) / Val(Form1.TextBox9.Text)
        Select Case paint_flg
            Case 1
                ' bx is zeroed so the 0.15*bx margins drop out and the red frame runs exactly from
                ' groupe01's top-left to groupe02's bottom-right.
                bx = 0
                rect = get_g_rect(groupe01)
                rect2 = get_g_rect(groupe02)
                j1 = Int(doy * rect.g_y0)
                i1 = Int(dox * (rect.g_x0 - bx)) - (0.15 * bx)
                i2 = Int(dox * (rect2.g_x1 - rect.g_x0)) + (0.15 * bx)
                j2 = Int(doy * (rect2.g_y1 - rect.g_y0))
                frame_pen.Width = 3
                frame_pen.Color = Color.Red
                g.DrawRectangle(frame_pen, i1, j1, i2, j2)
            Case 2
                ' The first click of a pair outlines groupe01 from its first field to the end of
                ' its block: with m = 10 and a start of 7, kk = 10 and the outline is 4 rows tall.
                Dim n1, n2 As Integer          'グループ始点の行列番号
                n1 = l_groupe(groupe01, 1)
                n2 = l_groupe(groupe02, 1)  '   マーク終点
                kk = m + (m * Int((n1 - 1) / m))   ' 行列から行No.を求める
                rect = get_g_rect(groupe01)
                j1 = Int(doy * rect.g_y0)
                i1 = Int(dox * rect.g_x0)
                i2 = Int(dox * (rect.g_x1 - rect.g_x0))
                j2 = Int(doy * ((kk - n1) + 1) * by)   ' 行数（線の長さ）
                pen_my.Color = Color.Lime
                pen_my.Width = 4
                g.DrawRectangle(pen_my, i1, j1, i2, j2)
            Case 3
                ' Draws the same first outline plus a second one in the next block, from its first
                ' field holding "1" down to groupe02's end n2, joined by a line. Nothing is drawn
                ' when n2 precedes n1, when n2 is not in the block right after n1's, or when no
                ' field in that range holds "1".
                Dim n1, n2 As Integer          'グループ始点の行列番号
                '   ボタンダウンの状態をトレース
                n1 = l_groupe(groupe01, 1)  '   グループ始点　行列番号
                n2 = l_groupe(groupe02, 2)  '   マーク終点
                If n1 > n2 Then Exit Sub
                kk = m + (m * Int((n1 - 1) / m))   '  n1の列の行数 行列から行No.を求める
                kh = m * Int((n2 - 1) / m)     'n2の列の行数
                If kk <> kh Then Exit Sub
                rect = get_g_rect(groupe01)
                j1 = Int(doy * rect.g_y0)
                i1 = Int(dox * rect.g_x0)
                i2 = Int(dox * (rect.g_x1 - rect.g_x0))
                j2 = Int(doy * ((kk - n1) + 1) * by)   ' 行数（線の長さ）
                pen_my.Width = 4
                g.DrawRectangle(pen_my, i1, j1, i2, j2)
                kl = i2 + i1
                kj = j1 + (j2 / 2)
                kh = kh + 1
                For kv = kh To n2
                    kai_sx = Form1.ListBox1.Items(kv - 1)      '　アンドゥー指示
                    kai_sy = "1"
                    If InStr(1, kai_sx, kai_sy, CompareMethod.Text) > 0 Then Exit For
                Next
                If kv > n2 Then Exit Sub
                rect = get_g_rect(groupe02)
                ' The second outline starts n2 - kv rows above the top of groupe02's first field.
                j1 = Int(doy * (rect.g_y0 + (0 - n2 + kv) * by))
                i1 = Int(dox * rect.g_x0)
                i2 = Int(dox * (rect.g_x1 - rect.g_x0))
                j2 = Int(doy * ((n2 - kv) + 1) * by)    ' 行数（線の長さ）
                pen_my.Width = 4
                pen_my.Color = Color.Lime
                g.DrawRectangle(pen_my, i1, j1, i2, j2)
                j1 = j1 + (j2 / 2)
                g.DrawLine(pen_my, i1, j1, kl, kj)
        End Select
        '
        '   記述枠コントロールボタンを押して描いているとき
        '
        If kijutu_waku_sinki_x1 > 0 Then
            pen_my.Color = Color.Orange
            sw = kijutu_waku_sinki_x2 - kijutu_waku_sinki_x1
            sh = kijutu_waku_sinki_y2 - kijutu_waku_sinki_y1
            g.DrawRectangle(pen_my, kijutu_waku_sinki_x1, kijutu_waku_sinki_y1, sw, sh)
        End If

        '
        '   記述式
        '
        If kijutu_waku_count > 0 Then     '2016.5.1
            Dim moji1 As String = ""
            Dim col As Color = Color.Blue
            pen_my.Width = 3
            dox = pctSource00.Width / pctSource00.Image.Width      'ズームの幅と高さの比率
            doy = pctSource00.Height / pctSource00.Image.Height
            by = (Form1.corner_y(2) - Form1.corner_y(1)) / Val(Form1.TextBox8.Text)      ' 行×列の短形行
            bx = (Form1.corner_x(4) - Form1.corner_x(1)) / Val(Form1.TextBox9.Text)

            For kk = 1 To kijutu_waku_count
                ' Written-answer boxes are stored in cell units from corner 1. Multiplying by
                ' bx/by gives image pixels, and dox/doy then scale to display pixels.
                i1 = (Form1.corner_x(1) + (kijutuwaku_x_1(kk) * bx)) * dox
                j1 = (Form1.corner_y(1) + (kijutuwaku_y_1(kk) * by)) * doy
                i2 = ((Form1.corner_x(1) + (kijutuwaku_x_2(kk) * bx)) * dox) - i1
                j2 = ((Form1.corner_y(1) + (kijutuwaku_y_2(kk) * by)) * doy) - j1
                moji1 = "No." + Str(kk).Trim() + vbCrLf
                ' A partial score is shown in brackets only when it is positive, so box 2 with 5
                ' points and 2 partial reads "No.2" then "5(△2)".
                If kijutu_bubun_ten(kk) > 0 Then
                    moji1 = moji1 + LTrim(Str(kijutu_tokuten(kk))) + "(△" + LTrim(Str(kijutu_bubun_ten(kk))) + ")"
                Else
                    moji1 = moji1 + LTrim(Str(kijutu_tokuten(kk)))
                End If
                ' Selected boxes (select = 1) get an orange 4 px frame 3 px shorter; all others
                ' get a blue 3 px frame.
                If kijutu_waku_select(kk) = 1 Then
                    col = Color.Red
                    col = Color.Orange
                    pen_my.Width = 4
                    pen_my.Color = col
                    g.DrawRectangle(pen_my, i1, j1, i2, j2 - 3)
                    g.DrawString(moji1, moji, Brushes.Blue, i1, j1)
                Else
                    col = Color.Blue
                    pen_my.Color = col
                    pen_my.Width = 3
                    g.DrawRectangle(pen_my, i1, j1, i2, j2)
                    g.DrawString(moji1, moji, Brushes.Blue, i1, j1)
                End If

            Next
        End If

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fits the controls to the current form size, resets the zoom to 1 with the scrollbars hidden
    ''' and the picture at (5, 5) in Panel1, records that size as pic_w and pic_h, then redraws the
    ''' groups. Panel2 ends 30 px in from the right edge, which overrides its earlier Left.
    ''' </summary>
    Private Sub set_window()
        '
        '   部品をフォームに合わせる
        Panel1.Width = Form1.pctSource.Width
        Panel1.Height = Form1.pctSource.Height
        VScrollBar1.Height = Panel1.Height - HScrollBar1.Height '　2020/4/1
        HScrollBar1.Width = Panel1.Width - VScrollBar1.Width
        Panel2.Top = 60
        Panel2.Left = Panel1.Left + (Panel1.Width * 1.01)
        GroupBox2.Left = Panel2.Left
        Panel2.Left = Me.Width - Panel2.Width - 30
        GroupBox1.Top = 0
        GroupBox4.Left = GroupBox1.Left
        GroupBox4.Show()

        GroupBox2.Left = Panel2.Left + 9
        Panel1.Width = Me.Width - (Panel2.Width * 1.2)
        Panel1.Height = Me.Height * 0.9
        sc_bar = 1
        pctSource00.Width = Panel1.Width - VScrollBar1.Width
        pctSource00.Height = Panel1.Height - HScrollBar1.Height
        pic_h = pctSource00.Height
        pic_w = pctSource00.Width
        VScrollBar1.Visible = False
        HScrollBar1.Visible = False
        VScrollBar1.Height = Panel1.Height
        HScrollBar1.Width = Panel1.Width
        HScrollBar1.Value = 0
        VScrollBar1.Value = 0
        Panel1.Top = 0
        Panel1.Left = 0
        pctSource00.Left = 5
        pctSource00.Top = 5
        disp_groupe()
    End Sub
    ''' <summary>
    ''' Each resize discards the zoom level, because set_window resets sc_bar to 1.
    ''' </summary>
    Private Sub Form6_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        '
        ' フォームのサイズを変更した。　マークシートの大きさを設定し直さなければならない。
        '
        set_window()
    End Sub

    ''' <summary>
    ''' Abandons the edits: the window is hidden first, then do_quit restores the snapshot and
    ''' closes it.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Form1.Cursor = Cursors.Default
        Me.Hide()
        do_quit()
    End Sub

    ''' <summary>
    ''' Restores l_groupe from groupe_org, then brings Form1 to the front: making it topmost and at
    ''' once not topmost raises it without leaving it pinned, and SWP_NOMOVE with SWP_NOSIZE keeps
    ''' its bounds.
    ''' </summary>
    Private Sub do_quit()
        l_groupe_count = groupe_count_org
        For i As Integer = 1 To l_groupe_count
            For ii As Integer = 1 To 3
                l_groupe(i, ii) = groupe_org(i, ii)
            Next
        Next
        Form1.Enabled = True
        SetWindowPos(Form1.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, _
            SWP_NOMOVE Or SWP_NOSIZE)
        SetWindowPos(Form1.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, _
            SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)
        Me.Close()
        Form1.TabControl1.Enabled = True        '2020/3/28
        Form1.Show()

    End Sub

    ''' <summary>
    ''' Splits every group into single-field groups with code 0, keeping the fields in order: groups
    ''' (3..5) and (6..6) become (3,3), (4,4), (5,5) and (6,6).
    ''' </summary>
    Private Sub clear_all()
        Dim jj, ii As Integer
        Dim kk As Integer
        Dim groupe_cells(Max_groupe_count) As Integer
        For jj = 1 To Max_groupe_count
            groupe_cells(jj) = 0
        Next
        kk = 0      '　所属の作業用ポインタ
        Dim i1, i2 As Integer
        For jj = 1 To l_groupe_count
            i1 = l_groupe(jj, 1) : i2 = l_groupe(jj, 2)         '　このグループの始まりのポインタ
            For ii = i1 To i2
                kk = kk + 1
                groupe_cells(kk) = ii
            Next
        Next
        l_groupe_count = kk
        For jj = 1 To kk
            l_groupe(jj, 1) = groupe_cells(jj) : l_groupe(jj, 2) = groupe_cells(jj)
            l_groupe(jj, 3) = 0                     ' 属性
        Next
        disp_groupe()

    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        clear_all()

    End Sub
    ''' <summary>
    ''' Replaces all groups with one group per ListBox1 row containing "1", each scored with
    ''' TextBox1's value, and shows their sum in Label6: 25 such rows at 2 points give 50. Empty
    ''' text gives 0 points, and TextBox1 is emptied afterwards.
    ''' </summary>
    Private Sub Set_a_point_for_all()
        Dim l_str As String
        Dim hureten As Integer
        Dim jj As Integer = 0
        Dim ii As Integer

        hureten = Val(TextBox1.Text)
        GroupBox1.Visible = True
        Dim r3 As Integer = 0
        ' With an empty ListBox1 the groups and Label6 stay as they were.
        If Form1.ListBox1.Items.Count > 0 Then
            'groupe_indexは正解の解答欄
            For ii = 1 To Form1.ListBox1.Items.Count
                l_str = RTrim(LTrim(Form1.ListBox1.Items(ii - 1)))
                If InStr(l_str, "1") < 1 Then Continue For
                jj = jj + 1
                l_groupe(jj, 1) = ii
                l_groupe(jj, 2) = ii            'グループ数2015.7.1
                l_groupe(jj, 3) = hureten
                r3 = r3 + hureten
            Next
            l_groupe_count = jj
            Label6.Text = r3       ' 全部の得点　2020/4/2
            disp_groupe()
        End If
        TextBox1.Text = ""
    End Sub
    '   配点ボタン１で配点入力（行ごとではない）
    Private Sub Set_a_line_for_all()

    End Sub
    '   行ごとに配点
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' set_sum then adds the written-box scores to the total just shown.
        Set_a_point_for_all()

        set_sum()
    End Sub

    ''' <summary>
    ''' Zooms in by 0.2 of the base size while sc_bar is at most 1.8. Scroll ranges are 1.3 times
    ''' the picture's overflow beyond Panel1, with a page of 20% of that: a picture 1200 px tall in
    ''' a 1000 px panel gives a maximum of 260 and a large change of 52.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        If sc_bar > 1.8 Then Exit Sub
        sc_bar = sc_bar + 0.2
        pctSource00.Width = pic_w * sc_bar
        pctSource00.Height = pic_h * sc_bar

        VScrollBar1.Show()
        HScrollBar1.Show()
        VScrollBar1.Maximum = 1.3 * Math.Abs(pctSource00.Height - Panel1.Height)
        HScrollBar1.Maximum = 1.3 * Math.Abs(pctSource00.Width - Panel1.Width)
        VScrollBar1.LargeChange = VScrollBar1.Maximum * 0.2
        HScrollBar1.LargeChange = HScrollBar1.Maximum * 0.2
        VScrollBar1.Left = Panel1.Width - VScrollBar1.Width
        HScrollBar1.Top = Panel1.Height - HScrollBar1.Height
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' The picture moves opposite to the scroll value, so a value of 0 shows its top-left.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        pctSource00.Top = 0 - VScrollBar1.Value
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        pctSource00.Left = 0 - HScrollBar1.Value
    End Sub

    ''' <summary>
    ''' Zooms out by 0.2; once the factor would fall below 1.1 it snaps back to 1 and hides the
    ''' scrollbars. The picture's offset is scaled by (sc_bar - 1)/2, which at factor 1 puts it at
    ''' 0, 0.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As System.EventArgs) Handles Button6.Click
        '
        '   サイズを少し小さくする
        '
        If sc_bar < 1.1 Then Exit Sub
        sc_bar = sc_bar - 0.2
        If sc_bar < 1.1 Then sc_bar = 1 : VScrollBar1.Hide() : HScrollBar1.Hide()
        pctSource00.Width = pic_w * sc_bar
        pctSource00.Height = pic_h * sc_bar
        pctSource00.Left = (pctSource00.Left * (sc_bar - 1)) * 0.5
        pctSource00.Top = (pctSource00.Top * (sc_bar - 1)) * 0.5
        VScrollBar1.Maximum = 1.3 * Math.Abs(pctSource00.Height - Panel1.Height)
        HScrollBar1.Maximum = 1.3 * Math.Abs(pctSource00.Width - Panel1.Width)
        VScrollBar1.LargeChange = VScrollBar1.Maximum * 0.2
        HScrollBar1.LargeChange = HScrollBar1.Maximum * 0.2
        VScrollBar1.Left = Panel1.Width - VScrollBar1.Width
        HScrollBar1.Top = Panel1.Height - HScrollBar1.Height

    End Sub

    Private Sub GroupBox3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
    '   FORMが表示された時
    Private Sub Form6_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown '
        '
        '   手動で設定
        '
        Me.Width = Form1.Width
        ' Form1's size is taken before Form_ini and set_window run, since they size the panels
        ' from the form.
        Me.Height = Form1.Height
        Form_ini()
        set_window()
        pctSource00.Refresh()
    End Sub

    Private Sub Form6_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing by any route, including the close box, re-enables Form1.
        Form1.Enabled = True
    End Sub

End Class

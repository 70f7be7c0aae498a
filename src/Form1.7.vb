' Reads a scanned table form from the picture box: it finds the table's four edges by sampling
' dark lines and fitting a line to each, intersects them into corners, and derives per-column and
' per-row step vectors. get_angle_new runs get_corner first and then get_pos_x, which walks one
' row band for dark runs and maps column numbers to pixel x positions. All three share bmp, the
' corner_x/corner_y arrays, the step vectors and hyou_yoko_su/hyou_tate_su. Those grid sizes come
' from the ComboBox2 handler. multiimage_to_img turns a PDF, zip or other file into a list of
' image paths by running a helper program and reading the list it writes.
Option Explicit On

Imports System.IO

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns -1 only when chk_line raises chk_line_err_flg during the first scan, otherwise 0,
    ''' leaving corners and step vectors in the shared arrays. Each of the four scans collects 101
    ''' edge points in kaiki_x/kaiki_y before kaiki_line(n) is called for them.
    ''' </summary>
    Private Function get_corner() As Integer
        Dim ii As Integer
        Dim found_flg As Boolean
        Dim x, y As Integer
        Dim x_start, y_start, x_end, y_end As Integer

        found_flg = False
        ux = 0
        uy = 0
        vx = 0
        vy = 0

        ' Works on a copy of the shown image; that copy is written back to the picture box at the
        ' end.
        bmp = New Bitmap(pctSource.Image)
        flg = True
        chk_flg = True


        '左下四分点を求める
        x_start = bmp.Width / 4
        x_end = bmp.Width * 3 / 4
        ' Column step for the 101 samples across the middle half of the width. With width 2000 the
        ' samples run from 500 to 1500 in steps of 10. With width 300, di is clamped to 1, so only
        ' x 75 to 175 are sampled.
        di = Int((x_end - x_start) / 100)
        If di <= 1 Then di = 1
        For ii = 0 To 100
            x = ii * di + x_start
            ' TextBox1 gives a percentage of the height to start from, and the scan runs down to a
            ' third of the height. If no hit is found, the For loop leaves y at y_end + 1, and
            ' that value is stored.
            y_start = Int(Val(TextBox1.Text) * bmp.Height / 100)
            y_end = Int(bmp.Height / 3)
            For y = y_start To y_end
                If Me.chk_line(x, y) = True Then
                    Exit For
                End If
                ' The chk_line error flag is checked only in this first scan.
                If chk_line_err_flg = True Then
                    Return -1
                End If
            Next
            kaiki_x(ii) = x
            kaiki_y(ii) = y
        Next
        chk_flg = False
        kaiki_line(1)

        '右下四分点を求める
        x_start = bmp.Width / 4
        x_end = bmp.Width * 3 / 4
        di = Int((x_end - x_start) / 100)
        If di <= 1 Then di = 1
        For ii = 0 To 100
            x = ii * di + x_start
            ' Mirror of the first scan: it starts (100 - TextBox2)% down the image and steps
            ' upward to two thirds of the height, so a miss stores y_end - 1.
            y_start = Int((100 - Val(TextBox2.Text)) * bmp.Height / 100)
            y_end = Int(2 * bmp.Height / 3)
            For y = y_start To y_end Step -1
                If Me.chk_line(x, y) = True Then
                    Exit For
                End If
            Next
            kaiki_x(ii) = x
            kaiki_y(ii) = y
        Next
        kaiki_line(3)

        '左上四分点を求める
        y_start = bmp.Height / 4
        y_end = bmp.Height * 3 / 4
        dj = Int((y_end - y_start) / 100)
        If dj <= 1 Then dj = 1
        For ii = 0 To 100
            y = ii * dj + y_start
            x_start = Int(Val(TextBox3.Text) * bmp.Width / 100)
            x_end = Int(bmp.Width / 3)
            For x = x_start To x_end
                If chk_line(x, y) = True Then
                    Exit For
                End If
            Next
            ' x and y are stored swapped, so kaiki_line(2) and kaiki_line(4) fit x as a function
            ' of y, which keeps near-vertical edges from giving huge slopes.
            kaiki_y(ii) = x
            kaiki_x(ii) = y
        Next
        kaiki_line(2)

        '右上四分点を求める
        y_end = 3 * bmp.Height / 4
        y_start = bmp.Height / 4
        dj = Int((y_end - y_start) / 100)
        If dj <= 1 Then dj = 1
        For ii = 0 To 100
            y = ii * dj + y_start
            x_start = Int((100 - Val(TextBox4.Text)) * bmp.Width / 100)
            x_end = Int(2 * bmp.Width / 3)
            For x = x_start To x_end Step -1
                If Me.chk_line(x, y) = True Then
                    Exit For
                End If
            Next
            kaiki_y(ii) = x
            kaiki_x(ii) = y
        Next
        kaiki_line(4)

        ' Each corner joins one y = aa*x + bb edge (1 or 3) with one x = aa*y + bb edge (2 or 4).
        ' Substituting y into the second gives x*(1 - aa(1)*aa(2)) = aa(2)*bb(1) + bb(2).
        corner_x(1) = (aa(2) * bb(1) + bb(2)) / (1 - aa(1) * aa(2))
        corner_y(1) = aa(1) * corner_x(1) + bb(1)
        corner_x(2) = (aa(2) * bb(3) + bb(2)) / (1 - aa(3) * aa(2))
        corner_y(2) = aa(3) * corner_x(2) + bb(3)
        corner_x(3) = (aa(4) * bb(3) + bb(4)) / (1 - aa(3) * aa(4))
        corner_y(3) = aa(3) * corner_x(3) + bb(3)
        corner_x(4) = (aa(4) * bb(1) + bb(4)) / (1 - aa(1) * aa(4))
        corner_y(4) = aa(1) * corner_x(4) + bb(1)

        ' For each corner k, uu is the edge vector toward its neighbour along the columns, divided
        ' by the column count, and vv is the edge vector along the rows, divided by the row count.
        ' Corner 2's vectors are what get_pos_x and get_angle_new use.
        uux(1) = (corner_x(4) - corner_x(1)) / hyou_yoko_su
        uuy(1) = (corner_y(4) - corner_y(1)) / hyou_yoko_su
        vvx(1) = (corner_x(2) - corner_x(1)) / hyou_tate_su
        vvy(1) = (corner_y(2) - corner_y(1)) / hyou_tate_su

        uux(2) = (corner_x(3) - corner_x(2)) / hyou_yoko_su
        uuy(2) = (corner_y(3) - corner_y(2)) / hyou_yoko_su
        vvx(2) = (corner_x(1) - corner_x(2)) / hyou_tate_su
        vvy(2) = (corner_y(1) - corner_y(2)) / hyou_tate_su

        uux(3) = (corner_x(2) - corner_x(3)) / hyou_yoko_su
        uuy(3) = (corner_y(2) - corner_y(3)) / hyou_yoko_su
        vvx(3) = (corner_x(4) - corner_x(3)) / hyou_tate_su
        vvy(3) = (corner_y(4) - corner_y(3)) / hyou_tate_su

        uux(4) = (corner_x(1) - corner_x(4)) / hyou_yoko_su
        uuy(4) = (corner_y(1) - corner_y(4)) / hyou_yoko_su
        vvx(4) = (corner_x(3) - corner_x(4)) / hyou_tate_su
        vvy(4) = (corner_y(3) - corner_y(4)) / hyou_tate_su


        ' Same column and row steps from corner 1, but divided by the sizes typed into
        ' TextBox9/TextBox8, which the ComboBox2 handler also copies into
        ' hyou_yoko_su/hyou_tate_su.
        ux = (corner_x(4) - corner_x(1)) / Val(TextBox9.Text)
        uy = (corner_y(4) - corner_y(1)) / Val(TextBox9.Text)
        vx = (corner_x(2) - corner_x(1)) / Val(TextBox8.Text)
        vy = (corner_y(2) - corner_y(1)) / Val(TextBox8.Text)

        pctSource.Image = bmp

        Return 0
    End Function


    ''' <summary>
    ''' Locates the corners, computes the tilt angle, and then either classifies the page through
    ''' get_pos_x (non-answer image) or checks the fixed mark pattern in the first four cells of the
    ''' corner-2 row. Early exits in that check return 0 with get_angle_flg False; a full pass
    ''' returns 1.
    ''' </summary>
    Private Function get_angle_new(seikai_gazou_or_not As Boolean) As Integer
        Dim x, y As Double
        Dim i, j, k As Integer
        Dim x2 As Double
        Dim y2 As Double
        Dim flg As Boolean
        Dim lll As Integer
        Dim cell_x As Double
        Dim cell_y As Double
        Dim kk, ss As Integer
        Dim bairitu As Double
        Dim uu, xx, yy As Double

        flg = False
        On Error GoTo error_ret


        ' Everything after this line reads corner_x/corner_y and the uu/vv vectors, so the corners
        ' must be computed first.
        If get_corner() = -1 Then
            GoTo error_ret
        End If


        ' Sine of the corner1-to-corner4 edge's tilt. For corners (100,100) and (1100,110) this is
        ' 10/1000.05, about 0.01, and Asin gives roughly 0.01 radians.
        angle = (corner_y(4) - corner_y(1)) / Math.Sqrt((corner_x(4) - corner_x(1)) ^ 2 + (corner_y(4) - corner_y(1)) ^ 2)
        angle = Math.Asin(angle)

        disp_seikai_set(True)

        '四隅のマルマークを青くする
        Dim corner_bai As Boolean
        corner_bai = False
        If corner_bai = True Then

            For k = 1 To 4
                For j = 0 To 8
                    For i = -8 To 8
                        If corner_x(k) > 0 And corner_y(k) > 0 And corner_x(k) < bmp.Width And corner_y(k) < bmp.Height Then
                            bmp.SetPixel(corner_x(k) + j, corner_y(k) + i, Color.Green)
                        End If
                    Next
                Next
            Next
            pctSource.Image = bmp
        End If


        ' get_pos_x(False) returns 1, -1 or -9898 in the shown code, so a negative result maps to
        ' -999 and both flags False, and 1 maps to 999.
        If seikai_gazou_or_not = False Then
            lll = get_pos_x(False)
            If lll = 9898 Then
                get_angle_flg = True
                seichi_flg = True
                Return 9898
            ElseIf lll < 0 Then
                seichi_flg = False
                get_angle_flg = False
                Return -999
            Else
                get_angle_flg = True
                seichi_flg = True
                Return 999
            End If

        End If

        ' One flag per column, 1-based, recording whether the cell holds a mark.
        ReDim seikai_saikadan_mark_or_not(hyou_yoko_su + 1)
        Dim dx, dy As Double
        ' dy is one row height along the corner1–corner2 edge, and dx is one column width along
        ' the corner2–corner3 edge.
        dy = (corner_y(2) - corner_y(1)) / hyou_tate_su
        dx = (corner_x(3) - corner_x(2)) / hyou_yoko_su

        For i = 1 To hyou_yoko_su + 1
            seikai_saikadan_mark_or_not(i) = False
        Next


        For kk = 1 To hyou_yoko_su
            For ss = 1 To 2
                border_x(kk, ss) = 0
            Next
        Next
        border_count = 0


        '正解は1番目のマルのがあるか
        i = 1
        bairitu = 0

        ' Samples cell i on four lines parallel to the corner2–corner3 edge. uuy(2)/dx is that
        ' edge's slope per pixel, and the offsets are 0.25, 0.45, 0.65 and 0.85 of a row height.
        ' uu steps one pixel, so there are about 4*(dx+1) samples.
        For k = 0 To 3
            For uu = corner_x(2) + (i - 1) * dx To corner_x(2) + (i - 1) * dx + dx
                xx = uu
                yy = corner_y(2) + (xx - corner_x(2)) * uuy(2) / dx - dy * ((k + 1.25) / 5)
                If chk_cell_point(xx, yy) = True Then
                    bairitu = bairitu + 1
                End If
            Next
        Next
        ' A cell counts as marked when at least 2.1*dx samples are dark. With dx = 20 that is 42
        ' of about 84 samples, roughly half.
        If bairitu >= dx * 3 * 0.7 Then
            'マル有のときの処理
            seikai_saikadan_mark_or_not(i) = True
        Else
            'マル無のときの処理
            get_angle_flg = False
            Exit Function
        End If

        '正解は2番目のマルのがあるか

        i = 2
        bairitu = 0

        For k = 0 To 3
            For uu = corner_x(2) + (i - 1) * dx To corner_x(2) + (i - 1) * dx + dx
                xx = uu
                yy = corner_y(2) + (xx - corner_x(2)) * uuy(2) / dx - dy * ((k + 1.25) / 5)
                If chk_cell_point(xx, yy) = True Then
                    bairitu = bairitu + 1
                End If
            Next
        Next
        ' The pattern requires cell 2 to be blank; a mark here rejects the page.
        If bairitu >= dx * 3 * 0.7 Then
            'マル有のときの処理
            get_angle_flg = False
            Exit Function
        Else
            'マル無のときの処理
        End If

        '正解は3番目,4番目のマルのがあるか

        For i = 3 To 4
            bairitu = 0

            For k = 0 To 3
                For uu = corner_x(2) + (i - 1) * dx To corner_x(2) + (i - 1) * dx + dx
                    xx = uu
                    yy = corner_y(2) + (xx - corner_x(2)) * uuy(2) / dx - dy * ((k + 1.25) / 5)
                    If chk_cell_point(xx, yy) = True Then
                        bairitu = bairitu + 1
                    End If
                Next
            Next
            pctSource.Image = bmp

            If bairitu >= dx * 3 * 0.7 Then
                'マル有のときの処理
                seikai_saikadan_mark_or_not(i) = True
            Else
                'マル無のときの処理
                get_angle_flg = False
                Exit Function
            End If
        Next

        'この時点で正解の最初から4つが決定する
        seichi_flg = True

        'ここから開始マークのチェックと読み取り番号の先頭桁
        seikai_saikadan_no_ue_hidarihasi = False
        ' Same test on cell 1, but one row height further from the edge (the extra - dy), to look
        ' for the start mark that get_pos_x uses to find id_keta.
        bairitu = 0

        For k = 0 To 3
            For uu = corner_x(2) To corner_x(2) + dx
                xx = uu
                yy = corner_y(2) + (xx - corner_x(2)) * uuy(2) / dx - dy * ((k + 1.25) / 5) - dy
                If chk_cell_point(xx, yy) = True Then
                    bairitu = bairitu + 1
                End If
            Next
        Next
        If bairitu >= dx * 3 * 0.7 Then
            '開始マル有のときの処理
            seikai_saikadan_no_ue_hidarihasi = True
        Else
            '開始マル無のときの処理
        End If
        ' Called for its side effects (id_keta, border_x, border_count, pos_x); its return value
        ' is ignored here.
        get_pos_x(True)
        get_angle_flg = True

        If corner_bai = True Then
            '四隅のマルマークを青くする
            For k = 1 To 4
                For j = 0 To 8
                    For i = -8 To 8
                        If corner_x(k) > 0 And corner_y(k) > 0 And corner_x(k) < bmp.Width And corner_y(k) < bmp.Height Then
                            bmp.SetPixel(corner_x(k) + j, corner_y(k) + i, Color.Green)
                        End If
                    Next
                Next
            Next
            pctSource.Image = bmp
        End If

        pctSource.Image = bmp
        get_angle_new = 1
        get_angle_flg = True
Exit_Sub:
        Exit Function

' Also reached by GoTo when get_corner fails; it clears get_angle_flg.
error_ret:
        get_angle_flg = False
        Resume Exit_Sub
    End Function


    ''' <summary>
    ''' Walks the one-row band next to the corner2–corner3 edge from left to right and records each
    ''' dark run as a start and end column (ListBox5) and pixel x (ListBox6). From these it builds
    ''' border_sum, id_keta, border_x and the pos_x column-to-pixel table, then returns 1 only if
    ''' the runs begin with the pattern 1,2,3,&gt;4.
    ''' </summary>
    Private Function get_pos_x(seikai_or_not As Boolean) As Integer
        Dim bunsi, bunbo As Double
        Dim x, y, x2, y2 As Double
        Dim tmp As Integer
        Dim ii, kk, ss As Integer
        Dim border_flg(hyou_yoko_su + 1) As Integer
        Dim border_sum(hyou_yoko_su + 1) As Integer
        Dim flg As Boolean
        Dim x_syori_nan_kai_imgemachi As Integer
        Dim i As Integer

        Dim ttt As Color
        Dim rx, gx, bx, hk As Integer
        Dim cell_yakotai_flg As Integer

        Dim tmp_cell_janpu_border As Double
        Dim uuu As Long
        Dim j As Integer
        Dim cell_xx2 As Double
        Dim xx1, xx2, yy1, yy2 As Double
        Dim sss As Integer


        Dim dx, dy As Double

        dy = (corner_y(2) - corner_y(1)) / hyou_tate_su
        dx = (corner_x(3) - corner_x(2)) / hyou_yoko_su

        ' Darkness per pixel is 765 - (R+G+B): 0 for white, 765 for black. Summed over dy pixels,
        ' the threshold dy*255 means an average of one third black. With dy = 30 it is 7650,
        ' against about 22950 for a solid black column.
        tmp_cell_janpu_border = dy * 255

        On Error GoTo HAND
        get_pos_x = 0

        ' The list boxes act as the run store that the rest of this function reads back.
        ListBox6.Items.Clear()
        ListBox5.Items.Clear()
        ListBox8.Items.Clear()
        get_pos_cnt = get_pos_cnt + 1
        x_syori_nan_kai_imgemachi = 0
        bunbo = 0


        '上の黒い枠を見つける
        Dim id_ueno_x20 As Double
        ' Probes a point 0.3 column left of corner 2, outside the table; a dark band there is
        ' reported as noise and aborts with -1.
        x2 = corner_x(2) - 0.3 * dx
        bunsi = x2 - corner_x(2)
        cell_yakotai_flg = 0

        y2 = bunsi * uuy(2) / dx + corner_y(2) + 1
        For bunbo = 1 To dy
            ' vvy(2) equals -dy, so this steps one pixel per sample away from the edge line over
            ' one row height.
            y = y2 + (bunbo * vvy(2)) / dy
            ttt = bmp.GetPixel(x2, y)
            rx = ttt.R
            gx = ttt.G
            bx = ttt.B
            cell_yakotai_flg = cell_yakotai_flg + (765 - (rx + gx + bx))
        Next

        If cell_yakotai_flg > tmp_cell_janpu_border Then
            MsgBox("左下欄外にノイズがあります。")
            Return -1
        End If


        bunbo = 0
        cell_yakotai_flg = 0
Loop1:
        ' Advances pixel by pixel while the band stays light, stopping a third of a column past
        ' corner 3.
        Do While cell_yakotai_flg <= tmp_cell_janpu_border And x2 < corner_x(3) + dx / 3
            x2 = x2 + 1
            bunsi = x2 - corner_x(2)
            cell_yakotai_flg = 0

            y2 = bunsi * uuy(2) / dx + corner_y(2) + 1
            For bunbo = 1 To dy
                y = y2 + (bunbo * vvy(2)) / dy
                ttt = bmp.GetPixel(x2, y)
                rx = ttt.R
                gx = ttt.G
                bx = ttt.B
                cell_yakotai_flg = cell_yakotai_flg + (765 - (rx + gx + bx))
            Next
        Loop

        ' Stopping at or past corner 3 means no further run starts inside the table.
        If x2 >= corner_x(3) Then
            GoTo id_ueno_ysyori_end
        End If

id_ueno_x2:
        id_ueno_x20 = x2
        uuu = 0

Loop2:
        ' Advances while the band stays dark, to find where the run ends.
        Do While cell_yakotai_flg > tmp_cell_janpu_border And x2 < corner_x(3) + dx / 3
            x2 = x2 + 1
            bunsi = x2 - corner_x(2)
            cell_yakotai_flg = 0

            y2 = bunsi * uuy(2) / dx + corner_y(2) + 1
            For bunbo = 1 To dy

                y = y2 + (bunbo * vvy(2)) / dy
                ttt = bmp.GetPixel(x2, y)
                rx = ttt.R
                gx = ttt.G
                bx = ttt.B
                cell_yakotai_flg = cell_yakotai_flg + (765 - (rx + gx + bx))
            Next
        Loop

        If x2 >= corner_x(3) And cell_yakotai_flg > tmp_cell_janpu_border Then
            MsgBox("左下欄外にノイズがあります。")
            GoTo id_ueno_ysyori_end
        End If

id_cell_xx2:
        cell_xx2 = x2
        ' Runs shorter than half a column are treated as specks and skipped.
        If cell_xx2 - id_ueno_x20 < dx * 0.5 Then
            GoTo Loop1
        End If

        ' Rounds the pixel offset to the nearest column boundary, 1-based. With corner_x(2) = 100
        ' and dx = 20, x = 141 gives Int(0.5 + 2.05) + 1 = 3.
        ListBox5.Items.Add(Int(0.5 + (id_ueno_x20 - corner_x(2)) / dx) + 1)
        ListBox8.Items.Add(Int(0.5 + (id_ueno_x20 - corner_x(2)) / dx) + 1)

        ListBox5.Items.Add(Int(0.5 + (cell_xx2 - corner_x(2)) / dx) + 1)
        ListBox6.Items.Add(id_ueno_x20)
        ListBox6.Items.Add(cell_xx2 - 1)

        GoTo Loop1
id_ueno_ysyori_end:

        '上の黒い枠を見つけた

        If ListBox5.Items.Count < 2 Then
            GoTo notext_page
        End If

        ' border_flg marks +1 at each run's start column and -1 at its end column. A repeated
        ' column overwrites the entry rather than adding to it.
        For kk = 0 To hyou_yoko_su + 1
            border_flg(kk) = 0
        Next

        For kk = 0 To ListBox5.Items.Count - 2 Step 2
            border_flg(Val(ListBox5.Items(kk))) = 1
            border_flg(Val(ListBox5.Items(kk + 1))) = -1
        Next

        Dim suu_cnt As Integer
        suu_cnt = 0
        ' The running sum is 1 on columns covered by a run and 0 elsewhere. Runs (3,5) and (8,12)
        ' give 1 on columns 3–4 and 8–11.
        For kk = 0 To hyou_yoko_su + 1
            suu_cnt = suu_cnt + border_flg(kk)
            border_sum(kk) = suu_cnt
        Next

        Dim border_x20 As Double
        ' Without a start mark id_keta stays 5. With one, it is one less than the first covered
        ' column in 5..15, so border_sum must reach index 15.
        id_keta = 5
        If seikai_saikadan_no_ue_hidarihasi = True Then
            For kk = 5 To 15
                If border_sum(kk) = 1 Then
                    id_keta = kk - 1
                    Exit For
                End If
            Next
        End If


        ' Forces the column after id_keta to count as covered before the parity count below.
        border_sum(id_keta + 1) = 1

        border_x20 = 0
        For kk = 1 To hyou_yoko_su
            If border_sum(kk) = 1 Then
                border_x20 = border_x20 + 1
            End If
        Next

        ' An odd count of covered columns gets a closing pair at the last column and corner_x(3)
        ' appended to the run lists.
        If border_x20 Mod 2 = 1 Then
            ListBox5.Items.Add(hyou_yoko_su)
            ListBox6.Items.Add(corner_x(3))
            ListBox5.Items.Add(hyou_yoko_su)
            ListBox6.Items.Add(corner_x(3))
        End If


        If seikai_or_not = True Then


            For kk = 1 To hyou_yoko_su
                border_x(kk, 1) = 0
                border_x(kk, 2) = 0
            Next
            border_count = 0
            ss = 0
            ' Covered columns after id_keta+1 are paired in order: the first of each pair opens a
            ' new border_x row, and the next closes it. A run covering 8–11 gives pairs (8,9) and
            ' (10,11).
            For kk = id_keta + 2 To hyou_yoko_su
                If border_sum(kk) = 1 Then
                    border_count = border_count + 1 - ss
                    border_x(border_count, ss + 1) = kk
                    ss = 1 - ss
                End If
            Next
        End If
        ' An unclosed last pair is closed at the last column; this check also runs when border_x
        ' was not rebuilt.
        If border_x(border_count, 2) = 0 Then
            border_x(border_count, 2) = hyou_yoko_su
            MsgBox(Str(border_count) & "    " & Str(border_x(border_count, 2)))
        End If


id_start:

End_ueno_syori:
        ' pos_x maps each column number to an interpolated pixel x; 0 means unknown.
        ReDim pos_x(hyou_yoko_su + 1)
        For kk = 0 To hyou_yoko_su + 1
            pos_x(kk) = 0
        Next

        If ListBox6.Items.Count > 4 Then
            pos_x(CInt(Val(ListBox5.Items(4)))) = Val(ListBox6.Items(4))
        End If
        For kk = 0 To ListBox5.Items.Count - 2

            xx1 = Val(ListBox5.Items(kk))
            xx2 = Val(ListBox5.Items(kk + 1))

            yy1 = Val(ListBox6.Items(kk))
            yy2 = Val(ListBox6.Items(kk + 1))

            ' Linear interpolation between consecutive list entries. Entries col 3 at x 141 and
            ' col 5 at x 179 give pos_x(3) = 141 and pos_x(4) = 160. Equal columns make the range
            ' empty, so there is no division by zero.
            For sss = xx1 To xx2 - 1
                pos_x(sss) = (yy2 - yy1) / (xx2 - xx1) * (sss - xx1) + yy1
            Next
        Next
Hikochyou:
        ' xx2 still holds the last pair's end column here.
        If xx2 = hyou_yoko_su Then
            pos_x(hyou_yoko_su) = corner_x(3) - dx
        End If

        If ListBox5.Items(ListBox5.Items.Count - 1) < hyou_yoko_su Then
            For sss = ListBox5.Items(ListBox5.Items.Count - 1) + 1 To hyou_yoko_su
                pos_x(sss) = 0
            Next
        End If

        If seikai_saikadan_no_ue_hidarihasi = True Then

        Else

            id_keta = 5

        End If


notext_page:
        If ListBox5.Items.Count < 4 Then
            GoTo error_ret_flg_out
        End If

        ' Runs (1,2) then a run starting at 3 and ending past 4 mean cell 1 is dark, cell 2 light
        ' and cells 3–4 dark, the same pattern get_angle_new checks.
        If ListBox5.Items(0) = 1 And ListBox5.Items(1) = 2 And ListBox5.Items(2) = 3 And ListBox5.Items(3) > 4 Then
            Return 1
        End If

error_ret_flg_out:
        Return -9898

' Any run-time error, including a GetPixel outside the bitmap, is shown to the user and returns
' -1.
HAND:
        MsgBox(ErrorToString)
        get_pos_x = -1

        Exit Function
    End Function


    ''' <summary>
    ''' Switches the paper size, confirming first when Form5's grid already holds rows. It then
    ''' loads the default column/row counts for the size and mirrors the selection into ComboBox1
    ''' and Form3.ComboBox3.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim as_v As Integer
        ' Indexed by SelectedIndex, so only items 0 to 3 have defaults.
        Dim def_yoko_su() As Integer = New Integer() {74, 59, 50, 36}
        Dim def_tate_su() As Integer = New Integer() {33, 30, 23, 33}
        Dim msgtext As String

        ' cmbo_path marks a change made by code, so the handler just clears the flag and leaves.
        If cmbo_path = True Then
            cmbo_path = False
            Exit Sub
        End If
        ' No prompt is needed when the size is unchanged or the grid has at most one row.
        If paper_size_index = ComboBox2.SelectedIndex Or Form5.DataGridView1.Rows.Count <= 1 Then

        Else
            msgtext = "読み取る用紙のサイズが変更されました。" & vbCrLf
            msgtext = msgtext & "[はい]をクリックすると、これまでのすべての情報は破棄されます。よろしいですか？"
            as_v = MsgBox(msgtext, vbYesNo)
            If as_v = vbNo Then
                ' Setting the index back runs this handler again, which leaves the flag set for
                ' combos that already hold that index; it is cleared here.
                ComboBox2.SelectedIndex = paper_size_index
                cmbo_path = False
                GoTo Exit_Sub
            End If

        End If

        paper_size_index = ComboBox2.SelectedIndex
        TextBox9.Text = def_yoko_su(paper_size_index)
        TextBox8.Text = def_tate_su(paper_size_index)

        TextBox12.Text = def_yoko_su(paper_size_index)
        TextBox13.Text = def_tate_su(paper_size_index)
        ' The flag is set before each programmatic change so that a re-entered handler only clears
        ' it.
        cmbo_path = True
        ComboBox1.SelectedIndex = ComboBox2.SelectedIndex
        cmbo_path = True
        Form3.ComboBox3.SelectedIndex = ComboBox2.SelectedIndex

Exit_Sub:
        ' Reached on every path that gets past the first exit, so the grid sizes always follow the
        ' text boxes, including after a No answer.
        hyou_yoko_su = Val(TextBox9.Text)
        hyou_tate_su = Val(TextBox8.Text)
    End Sub


#Region "PDFファイルを画像ファイル化する処理。"


    ''' <summary>
    ''' Returns the number of image paths placed in multi_file_names from index 1, or 0 or -1 when
    ''' nothing was produced. Callers should use the returned count, because the array is resized
    ''' only when files are found.
    ''' </summary>
    Private Function multiimage_to_img(ByVal pdf_file_path As String, ByVal seikai_or_not As Boolean, ByVal file_syu As String) As Integer
        Dim myProcess As New System.Diagnostics.Process
        Dim ee As Integer
        Dim exe_file_path As String
        Dim retCode As Integer
        Dim seikai_or_not_flg As String

        multiimage_to_img = 0

        retCode = 0
        '処理ファイルフォルダ作成
        seikai_or_not_flg = "false"
        If seikai_or_not = True Then
            seikai_or_not_flg = "true"
        End If

        exe_file_path = ""
        ee = 0

        ' Uses the first tmpN folder that is missing (and then created) or for which DeleteFolder
        ' returns True. Str adds a leading space for positive numbers, which Trim removes.
        Do
            If Not Directory.Exists(out_folder & "\" & "tmp" & Str(ee).Trim) Then
                Directory.CreateDirectory(out_folder & "\" & "tmp" & Str(ee).Trim)
                Exit Do
            Else
                If DeleteFolder(out_folder & "\" & "tmp" & Str(ee).Trim) = True Then
                    Exit Do
                End If
            End If
            ee = ee + 1
        Loop

        ' FileClose() with no arguments closes every file opened with FileOpen, so the stale list
        ' can be deleted.
        If File.Exists(out_folder & "\" & "tmp" & Str(ee).Trim & "\dest_files.txt") = True Then

            FileClose()
            File.Delete(out_folder & "\" & "tmp" & Str(ee).Trim & "\dest_files.txt")

        End If

        ' Drops the form's topmost state so the helper's window can appear above it.
        SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)

        If file_syu = "pdf" Then
            Dim pc As String = My.Computer.Info.OSFullName
            If pc.StartsWith("Microsoft Windows") Then
                ' "Microsoft Windows " is 18 characters, so the three characters after it hold the
                ' version. "Microsoft Windows 10 Pro" gives 10; "Microsoft Windows 8.1 Pro" gives
                ' 8.1 and is refused.
                If Val(pc.Substring(18, 3)) < 10 Then
                    MsgBox("この手続き(PDFから画像を抽出)は Windows 10 以上以外では行えません。")
                    multiimage_to_img = -1
                    Exit Function
                End If
            End If

            ' Helper programs are taken from the current working directory: work001 for pdf,
            ' work003 for zip, work002 for everything else.
            exe_file_path = System.IO.Directory.GetCurrentDirectory() & "\" & "work001.exe"

        Else
            If file_syu = "zip" Then
                exe_file_path = System.IO.Directory.GetCurrentDirectory() & "\" & "work003.exe"
            Else
                exe_file_path = System.IO.Directory.GetCurrentDirectory() & "\" & "work002.exe"
            End If
        End If

        multiimage_to_img = 0
        Dim hairetu_image As String

        hairetu_image = pdf_file_path.Trim

        myProcess.StartInfo.FileName = exe_file_path
        ' Comma-separated arguments with an empty first field: source path, answer-image flag as
        ' true/false, and the output folder.
        myProcess.StartInfo.Arguments = "," & hairetu_image & "," & seikai_or_not_flg & "," & out_folder & "\" & "tmp" & Str(ee).Trim
        SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)
        ' Blocks the UI thread until the helper exits; its exit code is replaced by the file count
        ' when the list exists.
        myProcess.Start()
        myProcess.WaitForExit()
        retCode = myProcess.ExitCode
        Me.Enabled = True
        myProcess.Dispose()
        ' Restores the topmost state after the helper has finished.
        SetWindowPos(Me.Handle.ToInt32(), HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE)

        FileClose()

        Dim temp_track_file_path As String
        temp_track_file_path = ""
        Dim cnt As Integer
        If File.Exists(out_folder & "\" & "tmp" & Str(ee).Trim & "\dest_files.txt") = True Then

            FileOpen(1, out_folder & "\" & "tmp" & Str(ee).Trim & "\dest_files.txt", OpenMode.Input)
            cnt = 0
            Do Until EOF(1)
                Input(1, temp_track_file_path)
                temp_track_file_path = temp_track_file_path.Trim
                ' The helper writes this marker to signal failure, and the function returns 0 at
                ' once.
                If temp_track_file_path = "9999999999" Then
                    FileClose(1)
                    multiimage_to_img = 0

                    Exit Function
                End If

                ' Listed paths that no longer exist are skipped, so the count can be lower than
                ' the number of entries.
                If File.Exists(temp_track_file_path) = True Then
                    cnt = cnt + 1
                    ReDim Preserve multi_file_names(cnt)
                    multi_file_names(cnt) = temp_track_file_path
                End If
            Loop
            retCode = cnt
            FileClose()
            SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)
            multiimage_to_img = retCode
        Else
            ' No list file means the helper produced nothing, so 0 is returned.
            MsgBox("pdfを画像に変換できませんでした。001")
            SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)

            multiimage_to_img = 0
        End If

    End Function
#End Region

End Class

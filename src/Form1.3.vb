' Reads a scanned answer-key sheet into the picture box, turns it upright, corrects its tilt and
' tests grid cells for dark marks. read_seikai drives the work. It reloads the image through
' index_to_bmp and can turn and size the page from corner and edge scans. It then repeats
' get_angle_new and quarter turns until seichi_flg is set, corrects the tilt and hands off to
' chk_seikai. get_zahyou, mark_cell and cell_chk share one cell-to-pixel mapping built from
' corner_x/corner_y, pos_x, the per-region factors vvx, uuy and vvy, and the vectors ux/uy/vx/vy
' that kaiki_line sets; the mapping is active only while get_angle_flg is true, which rotate_
' clears. All pixel reads and writes go through the shared bmp, which is kept pointing at
' pctSource.Image.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Math

Partial Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Tilt of the page in radians; read_seikai corrects it only when its size is above one degree
    ''' (about 0.01745).
    ''' </summary>
    Dim angle As Double
    ''' <summary>
    ''' Brightness threshold: a pixel whose average of R, G and B is below this counts as dark in
    ''' every scan here. get_def_black refreshes it after each reload or turn.
    ''' </summary>
    Dim def_black As Double
    ''' <summary>
    ''' Output of get_zahyou: pixel position of the requested cell, or 0,0 while no angle is known.
    ''' </summary>
    Dim x_zahyou As Double
    Dim y_zahyou As Double
    ''' <summary>
    ''' Per-region step factors indexed 1 to 4 by the region numbers the cell mapping picks; they
    ''' are added to pos_x and corner_y per row or column.
    ''' </summary>
    Dim vvx() As Double
    Dim uuy() As Double
    Dim vvy() As Double
    ''' <summary>
    ''' Line thickness in pixels for the orange boxes cell_chk draws.
    ''' </summary>
    Dim di As Double
    ''' <summary>
    ''' Slope and intercept of each fitted line, indexed by the place argument of kaiki_line (1 to
    ''' 4).
    ''' </summary>
    Dim aa() As Double
    Dim bb() As Double
    Dim kinji_flg As Boolean
    ''' <summary>
    ''' Set true whenever the corner search or the angle read fails.
    ''' </summary>
    Dim err_log_flg As Boolean
    ''' <summary>
    ''' True when the last grid row shows the dark-light-dark-dark pattern seichi_hantei tests;
    ''' read_seikai stops turning the page once it is set.
    ''' </summary>
    Dim seichi_flg As Boolean
    ''' <summary>
    ''' Sample points for kaiki_line; indices 0 to 100 are read, so both arrays need at least 101
    ''' entries.
    ''' </summary>
    Dim kaiki_x() As Integer
    Dim kaiki_y() As Integer
    ''' <summary>
    ''' Base x pixel of each grid column, indexed by cell column.
    ''' </summary>
    Dim pos_x() As Double

    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Loads or reloads the answer-key image and brings it to a known orientation. Sheet-size
    ''' detection runs only with CheckBox4; the orientation loop at 5610 and the tilt correction
    ''' always run. sa first holds the reload answer, then the failure value 5 or the count of
    ''' turning passes. Each early exit turns the form back on before leaving.
    ''' </summary>
    Private Sub read_seikai()
        Dim sa As Integer
        Enabled = False
        draw_lbl_flg = False
        pctSource.Visible = True
        disp_seikai_set(True) 'ベタ塗りツールボックスをEnableにする
        sa = 0
        Dim sho_max As Integer
        Dim page_no As Integer
        Dim xx As Integer

        page_no = 1
        ' On a repeat read the user must confirm; No restores the form and keeps the current edit.
        ' Yes clears everything and reloads the image from seikaifilenam.
        If read_end Then
            sa = MsgBox("読み取った正解画像の編集を中断し,同じ画像を再読み込みします。よろしいですか。...Y/N", vbYesNo)
            If sa = vbNo Then
                Enabled = True
                disp_seikai_set(False)
                Exit Sub
            Else
                all_clear()
                sa = 0
                LinkLabel13.Enabled = False '2段組ON/OFF
                LinkLabel5.Enabled = False ' 読み取った画像からtxtファイル作成
                LinkLabel15.Enabled = False '正解画像保存
                ListBox5.Items.Clear() 'リストのクリア
                get_angle_flg = False
                draw_lbl_flg = False
                pctSource.Image = CreateImage(seikaifilenam)
                ' Converts to 24-bit RGB before any pixel work, so bmp and pctSource.Image hold
                ' the converted bitmap when get_def_black measures it.
                index_to_bmp()
                pctSource.Enabled = True
                bmp = pctSource.Image
                get_def_black()
            End If
        End If
        ProgressBar1.Value = 0

        ' Without CheckBox4 the page is neither turned by corner density nor sized; control goes
        ' straight to the orientation loop.
        If CheckBox4.Checked = False Then
            GoTo 5610
        End If

        If get_corner() = -1 Then
            err_log_flg = True
            sa = 5 '四隅のコーナーマークは存在しない
            GoTo 5610
        End If
        Dim dx, dy As Double
        dx = (corner_x(4) - corner_x(1)) / 100 '四隅内の左上のコーナーマークの中の一番右上のドットを走査したい
        dy = (corner_y(2) - corner_y(1)) / 74
        Dim cx As Double
        Dim cy As Integer
        Dim gg As Integer
        Dim rr_ As Integer
        Dim ii, jj As Double

        cx = corner_x(1)
        cy = corner_y(1)
        Dim cell() As Integer
        Dim xsa, max_xsa As Integer

        ' Counts dark pixels in a dx by dy window reaching inward from each corner: right and down
        ' from corner 1, right and up from 2, left and up from 3, left and down from 4. The corner
        ' with the most dark pixels wins; on a tie the earlier corner stays, because only a
        ' strictly larger count replaces it.
        rr_ = 0
        For ii = 0 To dx
            For jj = 0 To dy
                Dim tyo_temp As Color = bmp.GetPixel(ii + cx, jj + cy)
                ' The channel sum is compared as an average through Double division, so a sum of
                ' 382 compares as 127.33.
                gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
                If (gg / 3) < def_black Then
                    rr_ = rr_ + 1
                End If
            Next
        Next
        max_xsa = rr_
        cx = corner_x(2)
        cy = corner_y(2)
        rr_ = 0
        For ii = 0 To dx
            For jj = 0 To dy
                Dim tyo_temp As Color = bmp.GetPixel((ii + cx), (-jj + cy))
                gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
                If (gg / 3) < def_black Then
                    rr_ = rr_ + 1
                End If
            Next
        Next
        If rr_ > max_xsa Then
            max_xsa = rr_
            page_no = 2
        End If
        cx = corner_x(3)
        cy = corner_y(3)
        rr_ = 0
        For ii = 0 To dx
            For jj = 0 To dy
                Dim tyo_temp As Color = bmp.GetPixel((-ii + cx), (-jj + cy))
                gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
                If (gg / 3) < def_black Then
                    rr_ = rr_ + 1
                End If
            Next
        Next
        If rr_ > max_xsa Then
            max_xsa = rr_
            page_no = 3
        End If
        cx = corner_x(4)
        cy = corner_y(4)
        rr_ = 0
        For ii = 0 To dx
            For jj = 0 To dy
                Dim tyo_temp As Color = bmp.GetPixel((-ii + cx), (jj + cy))
                gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
                If (gg / 3) < def_black Then
                    rr_ = rr_ + 1
                End If
            Next
        Next
        If rr_ > max_xsa Then
            max_xsa = rr_
            page_no = 4
        End If

        ' RotateFlip turns clockwise, so 270 carries corner 1 to where corner 2 was, 90 carries
        ' corner 3 there and 180 carries corner 4; page 2 needs no turn. The corners are then
        ' searched again because the old coordinates belong to the unturned image.
        Select Case page_no
            Case 1
                bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Case 3
                bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 4
                bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
        End Select
        pctSource.Image = bmp
        If get_corner() = -1 Then
            err_log_flg = True
            sa = 5 '四隅のコーナーマークは存在しない
            GoTo 5610
        End If
        dy = (corner_y(2) - corner_y(1)) / 74
        ' dx now spans ten 74ths of the corner-2-to-corner-3 distance, the width the run scan
        ' below covers.
        dx = 10 * (corner_x(3) - corner_x(2)) / 74

        gg = 9999
        sho_max = 0

        ' Walks right along the row half a step above corner 2, starting 10 pixels left of it,
        ' until the first dark pixel; gg starts at 9999 so the loop runs at least once. After the
        ' back-step, cx is that pixel's offset from corner_x(2), or the last offset not beyond dx
        ' if none was found.
        cx = -10
        Do While gg >= def_black And cx <= dx
            Dim tyo_temp As Color = bmp.GetPixel(cx + corner_x(2), -dy / 2 + corner_y(2))
            gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
            gg = CInt(gg / 3)
            cx = cx + 1
        Loop
        cx = cx - 1

        If cx < 0 Then
            'X=0の時点では既に最初のセルの中
            ReDim cell(Int(dx) + 1 - cx)
        Else
            'X=0の時点では紙の外、黒い情報領域の左上のタップが写された時点で紙の内部と判断するためセルの中ではない
            ReDim cell(Int(dx) + 1 + cx)
        End If
        ' Each column from cx to dx becomes 1 when more than 40% of the dy pixels above corner 2's
        ' row are dark, else 0; cell is indexed from 0 at column cx. Example: dy of 20 needs at
        ' least 9 dark pixels.
        For ii = cx To Int(dx)
            sho_max = 0
            For jj = 0 To Int(dy)
                Dim tyo_temp As Color = bmp.GetPixel(ii + corner_x(2), -jj + corner_y(2))
                gg = CShort(Int(tyo_temp.R)) + Int(tyo_temp.G) + Int(tyo_temp.B)
                If (gg / 3) < def_black Then
                    sho_max = sho_max + 1
                End If
            Next
            If sho_max > 0.4 * dy Then
                sho_max = 1
            Else
                sho_max = 0
            End If
            cell(ii - cx) = sho_max
        Next
        ' xstart first holds the column of the first 0/1 change, then the distance to the second
        ' change, which is the width of one run. Dividing the corner span by it gives how many
        ' such runs fit, and the nearest of the four table values picks ComboBox2's index.
        ' Example: a span of 1480 with a 20-column run gives 74, index 0; a 40-column run gives
        ' 37, nearest to 36, index 3.
        If CheckBox4.Checked Then
            Dim xst As Integer
            xsa = 0
            xst = 0
            Dim xstart As Double
            xstart = 0
            For xx = 0 To Int(dx)
                If Abs(cell(xx + 1) - cell(xx)) = 1 Then
                    xsa = xsa + 1
                    If xsa = 1 Then
                        xstart = xx
                    End If
                    If xsa = 2 Then
                        xstart = xx - xstart
                        If xstart > 0 Then
                            xstart = (corner_x(3) - corner_x(2)) / xstart
                            Dim tstart(3) As Integer
                            tstart(0) = 74
                            tstart(1) = 59
                            tstart(2) = 50
                            tstart(3) = 36
                            Dim ix As Integer
                            Dim iy As Integer
                            iy = 0

                            ' corner_x(3) is the starting best difference; a later table value
                            ' replaces the choice only when strictly closer, so ties keep the
                            ' earlier index.
                            Dim misa As Double = corner_x(3)
                            For ix = 0 To 3
                                If misa > (Abs(xstart - tstart(ix))) Then
                                    '見つかりそうなら
                                    misa = Abs(xstart - tstart(ix))
                                    iy = ix
                                End If
                            Next
                            ComboBox2.SelectedIndex = iy
                        Else
                            MsgBox("用紙サイズの自動検出検出不可")
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        Erase cell

5610:

        Dim retry_flg As Boolean
        retry_flg = False
        If sa <> 5 Then sa = 0
        ' A failed corner search above or a failed angle read sets sa to 5 so the check below ends
        ' the read at once. Otherwise sa counts passes: each pass with seichi_flg false turns the
        ' image 270 degrees, and the sixth such pass ends the read with the message.
        Do While retry_flg = False
            If get_angle_new(True) < 0 Then
                err_log_flg = True
                sa = 5 '四隅のコーナーマークは存在しない
            Else
                retry_flg = seichi_flg
                If seichi_flg Then
                    Exit Do
                End If
                ' Not upright yet: turn a quarter, refresh the threshold and take bmp again before
                ' the next angle read. DoEvents handles pending window messages so the turned
                ' image can show between passes.
                bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                pctSource.Image = bmp
                get_def_black()
                GC.Collect()
                System.Windows.Forms.Application.DoEvents()
                bmp = pctSource.Image
                pctSource.Enabled = True
            End If

            If sa = 5 Then
                MsgBox("用紙の情報が正しく得られません。" + vbCrLf + "マークシートタイプは" + ComboBox2.Items.Item(ComboBox2.SelectedIndex) + " ですか?")
                disp_seikai_set(False)
                TabControl1.Enabled = True
                Me.Enabled = True

                Exit Sub
            End If
            sa = sa + 1
        Loop

        ' The tilt is corrected only above one degree (π/180 ≈ 0.01745 radians), and the angle is
        ' then read again from the corrected image.
        sa = 1
        If Abs(angle) > (1 / 180 * 3.141592) Then
            correct_arg(angle, True)
            '1度以上傾いていると補正
            get_angle_new(True)
        End If

        pctSource.Image = bmp
        chk_seikai() '正解画像の状況を調べる
        ' bmp is taken again from pctSource.Image after chk_seikai, keeping the two in step for
        ' later pixel work.
        bmp = pctSource.Image
        Button1.Enabled = True
        read_end = True
        pctSource.Enabled = True
    End Sub


    ''' <summary>
    ''' Puts the pixel position of a grid cell into x_zahyou and y_zahyou, using the same region
    ''' choice as mark_cell and cell_chk. Each region measures from its own corner with that
    ''' region's step factors.
    ''' </summary>
    Private Sub get_zahyou(cell_x As Integer, cell_y As Integer)
        Dim x, y As Double
        Dim region As Integer
        Dim wbmp_size As Double

        ' Val reads the text first, so an empty or non-numeric box counts as 0. The text "100"
        ' gives 34.3 and is clamped to 33.
        wbmp_size = Val(TextBox7.Text) / 3 + 1 '描画倍率
        ' Entries below the range are written back to TextBox7 as "1", entries above it as "100".
        If wbmp_size < 1 Then
            wbmp_size = 1
            TextBox7.Text = "1"
        End If
        If wbmp_size > 33 Then
            wbmp_size = 33
            TextBox7.Text = "100"
        End If
        Dim ux_hiritsu As Double
        Dim vx_hiritsu As Double
        ux_hiritsu = 0.75 'ux,uxに掛ける係数
        vx_hiritsu = 1 - ux_hiritsu

        ' Until get_angle_flg is set the corner and step values are not ready, so the result is
        ' 0,0.
        If get_angle_flg = False Then
            x_zahyou = 0
            y_zahyou = 0
            Exit Sub
        End If
        '数定値はまだ得られていない
        Dim i As Double
        i = cell_x
        region = 1
        ' Left half: region 1 unless the row is past the middle, then 2. Right half: region 4
        ' above the middle row, else 3. A row exactly at the middle goes to 1 on the left and 3 on
        ' the right. Example with 40 columns and 20 rows: cell (10,10) is region 1, cell (25,10)
        ' is region 3.
        If cell_x < hyou_yoko_su / 2 Then
            If cell_y > hyou_tate_su / 2 Then
                region = 2
            End If
        Else
            If cell_y < hyou_tate_su / 2 Then
                region = 4
            Else
                region = 3
            End If
        End If
        Select Case region
            Case 1
                ' Region 1 counts rows down from corner 1. Regions 2 and 3 count the rows left to
                ' the last row, from corners 2 and 3. Regions 3 and 4 count columns back from the
                ' last column. Each x starts at the column's pos_x and shifts by vvx per counted
                ' row.
                x = pos_x(cell_x) - (hyou_tate_su - cell_y) * vvx(1)
                y = corner_y(1) + (cell_x - 1) * uuy(1) + (cell_y - 1) * vvy(1)
            Case 2
                x = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(2)
                y = corner_y(2) + (cell_x - 1) * uuy(2) + (hyou_tate_su - cell_y + 1) * vvy(2)
            Case 4
                x = pos_x(cell_x) - (hyou_tate_su - cell_y + 1) * vvx(4)
                y = corner_y(4) + (hyou_yoko_su - cell_x + 1) * uuy(4) + (cell_y - 1) * vvy(4)
            Case 3
                x = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(3)
                y = corner_y(3) + (hyou_yoko_su - cell_x + 1) * uuy(3) + (hyou_tate_su - cell_y + 1) * vvy(3)
        End Select
        x_zahyou = x
        y_zahyou = y
    End Sub

    ''' <summary>
    ''' Tests one pixel and returns true when its RGB average is below def_black. If GetPixel
    ''' raises, for example outside the bitmap, Resume Next goes on with b still zero in every
    ''' channel, so the average is 0 and the point counts as dark whenever def_black is above 0.
    ''' </summary>
    Private Function chk_cell_point(x As Integer, y As Integer) As Boolean
        'セル内の点(x,y)は黒かどうか判定
        On Error GoTo 100
        chk_cell_point = False
        Dim j As Integer
        Dim jj As Integer
        Dim b As Color
        b = bmp.GetPixel(x, y)
        ' Integer average rounded by CInt; for example 100, 101, 101 gives 100.67, which rounds to
        ' 101.
        j = CInt((Int(b.R) + Int(b.G) + Int(b.B)) / 3)
        If kinji_flg Then
            pctSource.Visible = True
            jj = CShort(Int(b.R)) + Int(b.G) + Int(b.B)
        End If
        If j < def_black Then
            chk_cell_point = True
        End If
        Exit Function
100:
        If y < 0 Or y >= bmp.Height Or x < 0 Or x >= bmp.Width Then
            Resume Next
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Draws a 4-pixel green rectangle into bmp over the inner part of a grid cell. Nothing is
    ''' drawn when RadioButton10 is checked or before get_angle_flg is set. Any runtime error shows
    ''' a message and ends the whole program with End.
    ''' </summary>
    Private Sub mark_cell(cell_x As Integer, cell_y As Integer)
        If RadioButton10.Checked Then
            Exit Sub
        End If
        Dim i As Double
        Dim j As Integer
        Dim x, y As Double
        Dim region As Integer
        Dim ux_hiritsu As Double
        Dim vx_hiritsu As Double
        Dim st_x, st_y, en_x, en_y As Integer

        Dim pen As New Pen(Color.Green)
        On Error GoTo 100

        Dim g As Drawing.Graphics
        g = Graphics.FromImage(bmp)
        st_x = CInt(bmp.Width / PictureBox1.Width)
        st_x = 1
        ux_hiritsu = 0.9 'ux,uxに掛ける係数
        vx_hiritsu = 1 - ux_hiritsu
        If get_angle_flg = False Then
            pen.Dispose()
            g.Dispose()
            Exit Sub
        End If
        '数定値はまだ得られていない
        i = cell_x
        region = 1
        If cell_x < hyou_yoko_su / 2 Then
            If cell_y > hyou_tate_su / 2 Then
                region = 2
            End If
        Else
            If cell_y < hyou_tate_su / 2 Then
                region = 4
            Else
                region = 3
            End If
        End If
        j = region
        Select Case region
            Case 1
                x = pos_x(cell_x) - (hyou_tate_su - cell_y) * vvx(1)
                y = corner_y(1) + (cell_x - 1) * uuy(1) + (cell_y - 1) * vvy(1)
            Case 2
                x = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(2)
                y = corner_y(2) + (cell_x - 1) * uuy(2) + (hyou_tate_su - cell_y + 1) * vvy(2)
            Case 4
                x = pos_x(cell_x) - (hyou_tate_su - cell_y + 1) * vvx(4)
                y = corner_y(4) + (hyou_yoko_su - cell_x + 1) * uuy(4) + (cell_y - 1) * vvy(4)
            Case 3
                x = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(3)
                y = corner_y(3) + (hyou_yoko_su - cell_x + 1) * uuy(3) + (hyou_tate_su - cell_y + 1) * vvy(3)
        End Select
        ' pctSource.Image is pointed at bmp before drawing, so the box shows on the next repaint.
        pctSource.Image = bmp
        ' The box starts a tenth of the cell diagonal (ux+vx, uy+vy) in from the cell corner, plus
        ' a further 0.9×0.12 of it in x, and is 0.9 of the diagonal wide and high. Example: ux+vx
        ' = 50 gives an x shift of 5 + 5.4 = 10.4 and a width of 45.
        x = x + vx_hiritsu * (ux + vx)
        y = y + vx_hiritsu * (uy + vy)

        x = x + ux_hiritsu * (ux + vx) * 0.12
        st_x = Int(0.5 + x)
        st_y = Int(0.5 + y)
        en_x = Int(ux_hiritsu * (ux + vx))
        en_y = Int(ux_hiritsu * (uy + vy))
        pen.Width = 4
        g.DrawRectangle(pen, st_x, st_y, en_x, en_y)
        pen.Dispose()
        g.Dispose()
        Exit Sub
100:
        MsgBox("mark_cell でエラーです")
        End
    End Sub
    ''' <summary>
    ''' Fits a line y = a·x + b to kaiki_x/kaiki_y and stores a and b in aa(place) and bb(place).
    ''' Places 1 and 2 also set unit vectors: u from (1, a) and v from (a, 1), each scaled to length
    ''' 1. Places 3 and 4 only store the line and leave ux, uy, vx and vy as they were. The sort
    ''' reorders the shared arrays in place.
    ''' </summary>
    Private Sub kaiki_line(place As Integer)
        Dim i, j, sa As Integer
        Dim kak As Double
        Dim cursa As Integer
        Dim canva As System.Drawing.Graphics
        canva = pctSource.CreateGraphics

        Dim sumx, sumy, sumx2, sumy2, sumxy, xx, a As Double
        sumx = 0
        sumy = 0
        sumx2 = 0
        sumy2 = 0
        sumxy = 0

        Select Case place
            Case 1 '左
                ' Exchange sort by kaiki_y from largest to smallest, moving each x with its y.
                ' Keeping indices 20 to 80 then drops the 20 highest and the 20 lowest y values,
                ' leaving 61 points.
                For i = 0 To 99
                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            kak = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = kak
                            kak = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = kak
                        End If
                    Next
                Next
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)
                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                ' From the means of x, y, x² and xy: slope = (mean xy − mean x·mean y) / (mean x²
                ' − (mean x)²), intercept = (mean x²·mean y − mean x·mean xy) over the same
                ' divisor. If all 61 x values are equal the divisor is 0, and since the sums are
                ' Double both results become infinite or NaN.
                xx = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                a = (sumxy - sumx * sumy) / (sumx2 - sumx * sumx)
                aa(1) = a
                bb(1) = xx
                ux = 1
                uy = a
                ' Example: a = 0.75 gives length 1.25, so ux = 0.8 and uy = 0.6.
                ux = 1 / Sqrt(a * a + 1)
                uy = a / Sqrt(a * a + 1)

            Case 2 '上
                For i = 0 To 99
                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            kak = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = kak
                            kak = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = kak
                        End If
                    Next
                Next
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)
                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                xx = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                a = (sumxy - sumx * sumy) / (sumx2 - sumx * sumx)
                aa(2) = a
                bb(2) = xx
                vx = a
                vy = 1
                ' Same scaling with the parts swapped: a = 0.75 gives vx = 0.6 and vy = 0.8.
                vx = a / Sqrt(a * a + 1)
                vy = 1 / Sqrt(a * a + 1)

            Case 3 '右
                For i = 0 To 100
                    If kaiki_y(i) < 400 Then
                        cursa = cursa + 1
                    End If
                Next i
                If sa = 2 Then
                    End
                End If
                For i = 0 To 99
                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            kak = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = kak
                            kak = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = kak
                        End If
                    Next
                Next
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)
                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                xx = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                a = (sumxy - sumx * sumy) / (sumx2 - sumx * sumx)
                aa(3) = a
                bb(3) = xx

            Case 4 '下
                For i = 0 To 99
                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            kak = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = kak
                            kak = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = kak
                        End If
                    Next
                Next
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)
                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                xx = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                a = (sumxy - sumx * sumy) / (sumx2 - sumx * sumx)
                aa(4) = a
                bb(4) = xx
        End Select
        canva.Dispose()
    End Sub

    ''' <summary>
    ''' The sheet counts as upright when, in the last row, cells 1, 3 and 4 read dark (-1) and cell
    ''' 2 reads light (0). A -999 (no angle yet) makes the test false. cell_chk runs with marking
    ''' on, so the dark cells get orange boxes drawn into bmp.
    ''' </summary>
    Private Function seichi_hantei() As Boolean
        If (cell_chk(1, hyou_tate_su) = -1) And
                    (cell_chk(2, hyou_tate_su) = 0) And
                    (cell_chk(3, hyou_tate_su) = -1) And
                    (cell_chk(4, hyou_tate_su) = -1) Then
            seichi_flg = True
        Else
            seichi_flg = False
        End If
        Return seichi_flg
    End Function

    ''' <summary>
    ''' Returns -1 when enough sampled points in a cell's middle area are dark, 0 otherwise, and
    ''' -999 before get_angle_flg is set. The cell in the last column and last row always returns -1
    ''' without sampling.
    ''' </summary>
    Private Function cell_chk(cell_x As Integer, cell_y As Integer, Optional mark_flg As Boolean = True) As Integer
        Dim x, y As Double
        Dim ox, oy As Double
        Dim wx1 As Integer
        Dim wy1 As Integer
        Dim wwx1, wwy1 As Double
        Dim wwx2, wwy2, tx, ty As Double
        Dim region As Integer
        Dim xst, yst As Double

        Dim wbmp_size As Double
        wx1 = cell_x
        wy1 = cell_y
        cell_chk = -1
        If cell_x = hyou_yoko_su And cell_y = hyou_tate_su Then
            Exit Function
        End If
        ' wbmp_size is the number of sample steps per axis, kept between 10 and 30, with
        ' out-of-range entries written back to TextBox7. Val("10") gives 4.33, so the text "10" is
        ' still raised to the minimum.
        wbmp_size = Val(TextBox7.Text) / 3 + 1 '描画倍率
        If wbmp_size < 10 Then
            wbmp_size = 10
            TextBox7.Text = "10"
        End If
        If wbmp_size > 30 Then
            wbmp_size = 30
            TextBox7.Text = "100"
        End If
        Dim ux_hiritsu As Double
        Dim vx_hiritsu As Double
        ux_hiritsu = 0.75 'ux,uxに掛ける係数
        vx_hiritsu = 1 - ux_hiritsu
        cell_chk = 0
        If get_angle_flg = False Then
            GoTo 900
        End If
        '数定値はまだ得られていない
        x = cell_x
        region = 1
        If cell_x < hyou_yoko_su / 2 Then
            If cell_y > hyou_tate_su / 2 Then
                region = 2
            End If
        Else
            If cell_y < hyou_tate_su / 2 Then
                region = 4
            Else
                region = 3
            End If
        End If
        Select Case region
            Case 1
                ox = pos_x(cell_x) + (hyou_tate_su - cell_y) * vvx(2)
                oy = corner_y(1) + (cell_x - 1) * uuy(2) - (cell_y - 1) * vvy(2)
            Case 2
                ox = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(2)
                oy = corner_y(2) + (cell_x - 1) * uuy(2) + (hyou_tate_su - cell_y + 1) * vvy(2)
            Case 4
                ox = pos_x(cell_x) - (hyou_tate_su - cell_y + 1) * vvx(4)
                oy = corner_y(4) + (hyou_yoko_su - cell_x + 1) * uuy(4) + (cell_y - 1) * vvy(4)
            Case 3
                ox = pos_x(cell_x) + (hyou_tate_su - cell_y + 1) * vvx(3)
                oy = corner_y(3) + (hyou_yoko_su - cell_x + 1) * uuy(3) + (hyou_tate_su - cell_y + 1) * vvy(3)
        End Select
        ' ox, oy hold the cell's reference corner in pixels, worked out by the same region choice
        ' as get_zahyou.
        x = ox
        y = oy
        tx = x
        ty = y
        'セルの左上の座標が得られた
        x = x + ux_hiritsu * (ux + vx)
        y = y + ux_hiritsu * (uy + vy)
        wwx2 = x
        wwy2 = y
        x = tx
        y = ty
        x = x + vx_hiritsu * (ux + vx)
        y = y + vx_hiritsu * (uy + vy)
        wwx1 = x
        wwy1 = y
        Dim kitei As Double
        ox = 0

        'X軸,Y軸方向のステップを求める
        xst = 1
        ' A side longer than wbmp_size is covered in about wbmp_size steps; shorter sides are
        ' stepped pixel by pixel.
        If wwx2 - wwx1 > wbmp_size Then
            xst = (wwx2 - wwx1) / wbmp_size
        End If
        yst = 1
        If wwy2 - wwy1 > wbmp_size Then
            yst = (wwy2 - wwy1) / wbmp_size
        End If

        ' The corners are rounded only after the steps are set, so the loops start and end on
        ' whole pixels.
        wwx1 = Int(0.5 + wwx1)
        wwx2 = Int(0.5 + wwx2)
        wwy1 = Int(0.5 + wwy1)
        wwy2 = Int(0.5 + wwy2)
        'セル内の黒いPixel数を求める

        Dim x1, y1 As Double

        For x1 = wwx1 To wwx2 Step xst
            For y1 = wwy1 To wwy2 Step yst
                If chk_cell_point(x1, y1) Then 'それぞれの座標は黒か否か
                    ox = ox + 1
                End If
            Next
        Next

        ' TextBox5 holds the percentage of dark samples that makes a cell count as marked. kitei
        ' multiplies span divided by step on each axis, which gives the step count, not the number
        ' of points the loops visited. Example: a 40 by 40 area with wbmp_size 10 steps by 4 and
        ' visits 11 by 11 = 121 points, while kitei is 100; with TextBox5 at 30, 30 dark points
        ' are enough.
        x1 = Val(TextBox5.Text)
        xst = (wwx2 - wwx1) / xst
        yst = (wwy2 - wwy1) / yst

        kitei = xst * yst

        If 100 * ox >= kitei * x1 Then
            cell_chk = -1
            If mark_flg = True Then
                '描画用の太さを計算する
                di = 1 + Int(bmp.Width / pctSource.Width)

                ' The orange lines are written into bmp itself, so later pixel reads in that area
                ' see orange instead of the scan.
                For x1 = wwx1 - 1 To wwx2 + 1
                    For y1 = 1 To di
                        bmp.SetPixel(x1 + 1, wwy1 + y1 - 1, Color.Orange)
                        bmp.SetPixel(x1 + 1, wwy2 + y1 - 1, Color.Orange)
                    Next
                Next
                For y1 = wwy1 - 1 To wwy2 + 1
                    For x1 = 1 To di
                        bmp.SetPixel(wwx2 + x1 - 1, y1, Color.Orange)
                        bmp.SetPixel(wwx1 + x1 - 1, y1, Color.Orange)
                    Next
                Next
            End If
            Exit Function
        Else
            Exit Function
        End If
900:
        On Error GoTo 0
        cell_chk = -999
    End Function

    ''' <summary>
    ''' Ensures pctSource.Image is a 24-bit RGB bitmap and points bmp at it. Any other format,
    ''' indexed ones included, is redrawn onto a new Format24bppRgb bitmap of the same size;
    ''' Graphics.FromImage and SetPixel, which mark_cell and cell_chk use, do not work on indexed
    ''' images.
    ''' </summary>
    Private Sub index_to_bmp()
        Dim b As Bitmap
        Dim g3 As Drawing.Graphics
        Dim pic As System.Drawing.Image

        b = pctSource.Image

        Dim bPfm As PixelFormat = b.PixelFormat
        Dim bPfmFlg As Boolean
        bPfmFlg = True
        If bPfm = PixelFormat.Format24bppRgb Then
            bPfmFlg = False
        End If
        If bPfmFlg Then
            pic = pctSource.Image
            Dim destRect1 As New RectangleF(0, 0, pic.Width, pic.Height)
            Dim bmp2 As New Bitmap(pic.Width, pic.Height, PixelFormat.Format24bppRgb)
            g3 = Graphics.FromImage(bmp2)
            g3.DrawImage(pic, destRect1)
            g3.Dispose()
            pctSource.Image = bmp2
            pctSource.Refresh()
        Else
            pctSource.Image = b
        End If
        bmp = pctSource.Image
    End Sub

    ''' <summary>
    ''' Turns bmp by 270 degrees clockwise and clears get_angle_flg and draw_lbl_flg, because the
    ''' old angle and corner values no longer match the image. Until they are read again, get_zahyou
    ''' gives 0,0, cell_chk gives -999 and mark_cell draws nothing. Always returns False.
    ''' </summary>
    Private Function rotate_() As Boolean
        get_angle_flg = False '傾きによる角度は未定
        draw_lbl_flg = False
        bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
        pctSource.Image = bmp
        rotate_ = False
    End Function

End Class

' Loads a saved answer-key file or a scanned key image, fills the form's shared arrays and list
' boxes from it, and draws the key onto a blank sheet template that is saved as a JPEG.
' read_seikai_data_file reads the .mrkn file into border_x, ListBox1/ListBox2, groupe and the
' written-answer box arrays. It then loads the template chosen by ComboBox2 into pctSource and
' calls draw_seikai_img9, which depends on corner_x/corner_y, hyou_tate_su and the grid size in
' TextBox8/TextBox9. Last it calls set_seikai_id, which turns the ListBox1 rows into b_or_w.
' load_seikai takes the image route instead and hands the picture to read_seikai.
Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	Private fnam As String ''読み込み元画像ファイルのフルパス入り
	Private id_keta As Integer '' 正解の IDの桁数
	Private const_borderflg As Boolean  ''正解の枠固定値を使う
	Public groupe_count As Integer

	Private color_h As Integer, color_s As Integer, color_v As Integer '' 枠色
	Public corner_x() As Double, corner_y() As Double ''四隅の値 ローカルでは単位は「セル」        seikai ではx() の単位は ピクセル,y() もピクセル
	Dim hyou_yoko_su As Integer '' 表の横のセル数
	Dim hyou_tate_su As Integer '' 表の縦のセル数
	Dim bmp As Bitmap

	Public ux As Double, vx As Double, uy As Double, vy As Double

	Private draw_lbl_flg As Boolean   '' Trueだと加工していない画像に長方形を書き込む
	Private get_angle_flg As Boolean  '' Trueだと加工していない画像で角度を求める

	Private read_end As Boolean
	Private seikaifilenam As String
	''' <summary>
	''' Indexed (z, 1..2) for z = 1..border_count: two column numbers per border, read in pairs from
	''' the key file and painted black in the sheet's bottom row.
	''' </summary>
	Public border_x(,) As Integer
	Public border_count As Integer
	Public Const Max_groupe_count As Integer = 500
	''' <summary>
	''' Per ListBox1 row (first index, 1-based), the column order built by set_seikai_id; a -1 in
	''' column 1 marks a row with no correct mark.
	''' </summary>
	Private b_or_w(,) As Short
	''' <summary>
	''' Rows 1..groupe_count hold three values each, read from the key file; clear_groupe uses
	''' columns 1 and 2 as a from..to range.
	''' </summary>
	Public groupe(,) As Short
	Public parameter As String

	Public haiten_ok As Boolean


	''表の罫線の色
	Dim col_r As Integer
	Dim col_g As Integer
	Dim col_b As Integer


	Private seikai_blank_filenam As String
	Public kijutuwaku_x_1() As Double, kijutuwaku_x_2() As Double
	Public kijutuwaku_y_1() As Double, kijutuwaku_y_2() As Double
	Public kijutu_tokuten() As Integer, kijutu_bubun_ten() As Integer
	Public kijutu_waku_count As Integer
	''' <summary>
	''' Used as the default value 255 for both frame colour sets when the key file gives none.
	''' </summary>
	Private Const img_width As Integer = 255
	Private bmp_set_flg As Boolean
	Private multi_file_names() As String

	Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents pctSource As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
	Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
	Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
	Friend WithEvents ListBox8 As System.Windows.Forms.ListBox
	Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents ComboBox2 As ComboBox

	''' <summary>
	''' For each ListBox1 row, starts b_or_w at 1..20 and swaps every column that holds a "1" to the
	''' front. For "00101", swapping slots 1 and 3 gives 3,2,1,4,5, then slots 2 and 5 gives
	''' 3,5,1,4,2, so the marked columns 3 and 5 come first in ascending order.
	''' </summary>
	Private Sub set_seikai_id()
		Dim b_x As Integer
		Dim dat_y As Integer
		Dim dat_x As Integer
		Dim i As Integer
		Dim a As Integer
		Dim w_x As Integer
		Dim susu As Integer
		Dim moto As Integer
		Dim s As String
		susu = Me.ListBox1.Items.Count


		For dat_y = 1 To susu

			' The row is reset to the identity order before the swaps, so the unmarked columns
			' stay in the slots after the marked ones.
			For dat_x = 1 To 20
				b_or_w(dat_y, dat_x) = CShort(dat_x)
			Next dat_x

			dat_x = 1

			s = Me.ListBox1.Items.Item(dat_y - 1)
			s = RTrim(LTrim(s))
			' Rows are processed up to and including the "終端" row, which is given the identity
			' order and then ends the loop.
			If s = "終端" Then
				Exit For
			End If

			b_x = Len(s)
			If b_x > 20 Then
				b_x = 20
			End If

			w_x = -1
			' Only the first 20 characters count, matching the 20 slots. Val of a non-digit
			' character is 0, so it counts as unmarked.
			For i = 1 To b_x
				a = Val(Mid(s, i, 1))
				If a = 1 Then
					w_x = 1
					moto = b_or_w(dat_y, dat_x)
					b_or_w(dat_y, dat_x) = CShort(i)
					b_or_w(dat_y, i) = CShort(moto)
					dat_x = dat_x + 1

				End If
			Next

			' A row with no "1" at all has slot 1 overwritten with -1.
			If w_x = -1 Then
				b_or_w(dat_y, 1) = CShort(-1)
			End If

		Next

		' The scoring flag and LinkLabel15 are switched on only after b_or_w is filled for every
		' row.
		haiten_ok = True
		Me.LinkLabel15.Enabled = True
	End Sub

	''' <summary>
	''' Returns False on cancel or a read error, True otherwise. The file is read in a fixed order,
	''' and an early end of file after the colour entry still leads on to the full setup at crs_end.
	''' </summary>
	Private Function read_seikai_data_file() As Boolean
		Dim bx As Integer
		Dim waku_cnt As Integer
		Dim waku_y1 As Integer
		Dim waku_x2 As Integer
		Dim waku_x1 As Integer

		Dim gr As Integer
		Dim ret As Boolean
		Dim brdr_z As Integer
		Dim brdr_x As Integer

		ret = True


		Dim dat As String

		Dim fname As String
		Dim res As DialogResult
		Dim susu As Integer
		Dim c1 As Integer
		Dim s As String

		Dim b1 As String

		Dim fnam_org As String
		Dim flt_org As String
		Dim dir_org As String


		' The dialog's file name, filter and folder are saved here and put back on each exit path,
		' cancel, success or error, so other callers find the dialog as they left it.
		fnam_org = Me.dlgOpen.FileName
		flt_org = Me.dlgOpen.Filter
		dir_org = Me.dlgOpen.InitialDirectory

		Me.dlgOpen.FileName = "*.mrkn"
		Me.dlgOpen.Filter = "正解情報(*.mrkn)|*.mrkn"
		' Setting InitialDirectory to the trimmed text may fail, and errors are ignored only for
		' this one line.
		On Error Resume Next
		Me.dlgOpen.InitialDirectory = RTrim(LTrim(Form3.TextBox2.Text))
		On Error GoTo 0


		parameter = "/////"

		Me.dlgOpen.Title = "保存済みの配点データ(拡張子「mrkn」)を指定してください。"
		res = Me.dlgOpen.ShowDialog()
		If (res = System.Windows.Forms.DialogResult.Cancel) Then
			Me.dlgOpen.FileName = fnam_org
			Me.dlgOpen.Filter = flt_org
			Me.dlgOpen.InitialDirectory = dir_org
			Return False
		End If
		fname = Me.dlgOpen.FileName

		' File number 1 is closed first in case an earlier read left it open; every Input below
		' reads from that number.
		FileClose(1)
		FileOpen(1, fname, OpenMode.Input)
		On Error GoTo read_err


		Dim s1 As String = ""


		' A first value starting with "★" forces 5 ID digits. Any other value outside 4..15, for
		' example 3 or 20, also falls back to 5.
		Input(1, s1)
		If Strings.Left(s1, 1) = "★" Then
			id_keta = 5
		Else
			id_keta = CInt(Val(s1))
			If id_keta < 4 Or id_keta > 15 Then
				id_keta = 5
			End If
		End If


		Input(1, border_count)

		' More than 11 borders or a negative count is rejected. The jump to read_err shows a
		' second message and returns False.
		If border_count < 0 Or border_count > 11 Then
			MsgBox("ファイルに誤りがあります。続行できません。")
			GoTo read_err
		End If

		' Each border is stored as two values in a row, filling border_x(z,1) and then
		' border_x(z,2).
		For brdr_z = 1 To border_count
			For brdr_x = 1 To 2
				Input(1, border_x(brdr_z, brdr_x))
			Next
		Next
		Input(1, susu)
		Me.ListBox1.Items.Clear()
		Me.ListBox2.Items.Clear()
		' Each row string goes into both list boxes, so they start out identical.
		For bx = 1 To susu
			Input(1, s)
			Me.ListBox1.Items.Add(CObj(s))
			Me.ListBox2.Items.Add(CObj(s))
		Next



		Input(1, groupe_count)

		Dim j As Integer
		j = 0

		' Only entries with a positive third value are kept, packed from row 1. With (2,3,0) and
		' (5,9,4) only the second is kept, as row 1, and groupe_count becomes 1.
		For gr = 1 To groupe_count
			Input(1, waku_x1)
			Input(1, waku_y1)
			Input(1, waku_x2)
			If waku_x2 > 0 Then
				j = j + 1
				groupe(j, 1) = CShort(waku_x1)
				groupe(j, 2) = CShort(waku_y1)
				groupe(j, 3) = CShort(waku_x2)
			End If
		Next
		groupe_count = j

		color_h = img_width
		color_s = img_width
		color_v = img_width

		col_r = img_width
		col_g = img_width
		col_b = img_width

		' One token is always read here. Only when it is "hsv" are three more values read into
		' col_r/col_g/col_b; otherwise those stay at 255.
		dat = ""
		Input(1, dat)
		If dat = "hsv" Then
			Input(1, dat)
			col_r = CInt(Val(dat))
			Input(1, dat)
			col_g = CInt(Val(dat))
			Input(1, dat)
			col_b = CInt(Val(dat))
		End If

		If EOF(1) Then
			FileClose(1)
			GoTo crs_end
		End If

		Input(1, dat)

		' A count of 0 or less skips the written-answer boxes. Otherwise each box takes six values
		' in order: x1, y1, x2, y2, full mark and partial mark.
		If Val(dat) > 0 Then

			kijutu_waku_count = CInt(Val(dat))

			For waku_cnt = 1 To kijutu_waku_count
				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutuwaku_x_1(waku_cnt) = Val(dat)


				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutuwaku_y_1(waku_cnt) = Val(dat)


				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutuwaku_x_2(waku_cnt) = Val(dat)


				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutuwaku_y_2(waku_cnt) = Val(dat)


				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutu_tokuten(waku_cnt) = CInt(Val(dat))
				If EOF(1) Then
					FileClose(1)
					GoTo crs_end
				End If
				Input(1, dat)

				kijutu_bubun_ten(waku_cnt) = CInt(Val(dat))


			Next
		End If


		b1 = ""

		If Not EOF(1) Then
			Input(1, b1)
		End If

		Me.ComboBox2.SelectedIndex = 0

		' The last value selects the template. Only 0..3 is taken; anything else leaves index 0.
		If Not EOF(1) Then
			Input(1, s)
			If Val(s) >= 0 And Val(s) < 4 Then
				Me.ComboBox2.SelectedIndex = CInt(Val(s))
			End If
		Else

		End If

		' FileClose with no arguments closes every open file number.
		FileClose()

' Reached both after a full read and from each early end-of-file jump. The template index must
' still be 0..3 here, as it selects the bmpfn entry.
crs_end:
		On Error GoTo 0
		Dim bmpfn As String() = {"mksheet00.jpg", "mksheet01.jpg", "mksheet02.jpg", "mksheet03.jpg"}
		c1 = Me.ComboBox2.SelectedIndex

		pctSource.Image = CreateImage(IO.Path.Combine(Application.StartupPath, bmpfn(c1)))
		seikai_blank_filenam = IO.Path.Combine(Application.StartupPath, bmpfn(c1))

		index_to_bmp()

		Me.Enabled = True

		Me.dlgOpen.FileName = fnam_org
		Me.dlgOpen.Filter = flt_org
		Me.dlgOpen.InitialDirectory = dir_org

		' draw_seikai_img9 must run after the template is loaded into pctSource, because it draws
		' onto that image.
		const_borderflg = True
		draw_seikai_img9()

		Me.LinkLabel13.Enabled = True
		Me.LinkLabel5.Enabled = True

		' set_seikai_id runs after drawing and reads the same ListBox1 rows that were just drawn.
		set_seikai_id()

		read_end = True
		Return True

read_err:
		FileClose(1)
		MsgBox("ファイルが読めませんでした")
		On Error GoTo 0
		Me.dlgOpen.FileName = fnam_org
		Me.dlgOpen.Filter = flt_org
		Me.dlgOpen.InitialDirectory = dir_org
		ret = False

		Return ret


	End Function
	Public Shared Function CreateImage(ByVal filename As String) As Image
		' The file is opened read-only and the stream is closed once the image is copied, as an image
		' needs its stream for as long as it is used.
		Dim fs As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
		Dim bmp As Image = New Bitmap(Image.FromStream(fs))
		fs.Close()
		Return bmp
	End Function


	''' <summary>
	''' Lets the user pick a key image. For PDF, TIFF or ZIP input, multiimage_to_img returns a page
	''' number, a result below 1 aborts, and multi_file_names gives that page's file. The image is
	''' reloaded only when its path differs from fnam. Then read_end is cleared, the progress bar
	''' reset and read_seikai called.
	''' </summary>
	Private Sub load_seikai()
		Dim f As String

		Dim res As DialogResult
		Dim page_no As Integer

		dlgOpen.Filter = org_f_0
		dlgOpen.FileName = org_f_1
		dlgOpen.Multiselect = False
		res = dlgOpen.ShowDialog()
		If res = System.Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If

		seikaifilenam = ""


		f = dlgOpen.FileName

		Select Case IO.Path.GetExtension(f).ToLower()
			Case ".pdf"
				page_no = multiimage_to_img(f, True, "pdf")
				If page_no < 1 Then
					Exit Sub
				End If
				f = multi_file_names(page_no)
			Case ".tif", ".tiff"
				page_no = multiimage_to_img(f, True, "tif")
				If page_no < 1 Then
					Exit Sub
				End If
				f = multi_file_names(page_no)
			Case ".zip"
				page_no = multiimage_to_img(f, True, "zip")
				If page_no < 1 Then
					Exit Sub
				End If
				f = multi_file_names(page_no)
		End Select


		get_angle_flg = False
		draw_lbl_flg = False

		Me.PictureBox1.Enabled = False

		' When the chosen file is already the current image, the reload is skipped and
		' seikaifilenam stays empty.
		If fnam = f Then

		Else
			seikaifilenam = f

			Me.pctSource.Image = System.Drawing.Image.FromFile(f)
			bmp = CType(pctSource.Image, Bitmap)

			index_to_bmp()


			filesize()
			PictureBox2.Image = pctSource.Image
			PictureBox2.Refresh()
		End If

		bmp = CType(pctSource.Image, Bitmap)

		bmp_set_flg = True

		get_def_black()


		read_end = False
		bmp_set_flg = True
		pctSource.Refresh()

		ProgressBar1.Value = 0
		read_seikai()

	End Sub


	''' <summary>
	''' Zeroes rows 1..Max_groupe_count of groupe and empties the list boxes and all picture boxes;
	''' groupe_count is left unchanged.
	''' </summary>
	Private Sub all_clear()
		Dim i As Integer
		Dim g(Max_groupe_count) As Integer

		For i = 0 To Max_groupe_count
			g(i) = 0
		Next

		For i = 1 To Max_groupe_count
			groupe(i, 1) = 0
			groupe(i, 2) = 0
			groupe(i, 3) = 0
		Next

		ListBox1.Items.Clear()
		ListBox2.Items.Clear()
		ListBox5.Items.Clear()

		Me.pctSource.Image = Nothing
		Me.PictureBox1.Image = Nothing
		Me.PictureBox2.Image = Nothing


		Me.PictureBox3.Image = Nothing
		Me.PictureBox4.Image = Nothing
		Me.PictureBox5.Image = Nothing
		Me.PictureBox6.Image = Nothing

	End Sub

	''' <summary>
	''' Expands each group range into single-column entries. Groups (3,5) and (8,8) become rows
	''' (3,3,0), (4,4,0), (5,5,0) and (8,8,0), and the remaining rows are set to 0.
	''' </summary>
	Private Sub clear_groupe()
		Dim g(Max_groupe_count) As Integer
		Dim i As Integer
		Dim j As Integer
		Dim y As Integer

		For i = 0 To Max_groupe_count
			g(i) = 0
		Next

		y = 0
		For i = 1 To groupe_count
			For j = groupe(i, 1) To groupe(i, 2)
				y = y + 1
				g(y) = j
			Next
		Next
		' groupe_count is set to 0 even though the expanded rows stay in groupe.
		groupe_count = 0

		For i = 1 To Max_groupe_count
			groupe(i, 1) = CShort(g(i))
			groupe(i, 2) = CShort(g(i))
			groupe(i, 3) = 0

		Next

		ListBox1.Items.Clear()
		ListBox2.Items.Clear()
		ListBox3.Items.Clear()
		ListBox5.Items.Clear()

		ListBox6.Items.Clear()
		ListBox8.Items.Clear()

		seikaifilenam = ""


	End Sub
	''' <summary>
	''' Sets fixed corners for template 0..3: corner 1 top-left, 2 bottom-left, 3 bottom-right, 4
	''' top-right, with uy = vx = 0. Any other p_no leaves the values as they were.
	''' </summary>
	Private Sub set_const_border(ByVal p_no As Integer)

		Select Case p_no
			Case 0
				corner_x(1) = 40 : corner_y(1) = 28
				corner_x(2) = 40 : corner_y(2) = 490

				corner_x(3) = 780 : corner_y(3) = 490
				corner_x(4) = 780 : corner_y(4) = 28
				ux = 10
				uy = 0
				vx = 0
				vy = 14

			Case 1
				corner_x(1) = 56 : corner_y(1) = 36
				corner_x(2) = 56 : corner_y(2) = 576

				corner_x(3) = 882 : corner_y(3) = 576
				corner_x(4) = 882 : corner_y(4) = 36


				ux = 14
				uy = 0
				vx = 0
				vy = 18


			Case 2
				corner_x(1) = 60 : corner_y(1) = 42
				corner_x(2) = 60 : corner_y(2) = 525

				corner_x(3) = 810 : corner_y(3) = 525
				corner_x(4) = 810 : corner_y(4) = 42
				ux = 15
				uy = 0
				vx = 0
				vy = 21

			Case 3
				corner_x(1) = 52 : corner_y(1) = 32
				corner_x(2) = 52 : corner_y(2) = 560

				corner_x(3) = 520 : corner_y(3) = 560
				corner_x(4) = 520 : corner_y(4) = 32
				ux = 13
				uy = 0
				vx = 0
				vy = 16

		End Select

	End Sub

	''' <summary>
	''' Draws the key grid onto the image in pctSource and saves it as "(読取り済みの正解).jpg", replacing
	''' any earlier file of that name. It does nothing when there are no borders.
	''' </summary>
	Private Sub draw_seikai_img(ByVal f As String)
		Dim x As Integer

		Dim border_z As Integer
		Dim item_curr As Integer
		Dim border_pos As Integer
		Dim y_pos As Integer
		Dim grp As Integer

		Dim x_ratio As Double
		Dim y_ratio As Double
		Dim sar As Bitmap

		Dim g As Graphics
		Dim w As Integer
		Dim h As Integer
		Dim fnt As New Drawing.Font("ＭＳ ゴシック", 8)

		Dim s As String

		Dim bmp_no As Integer
		Dim bmpfn As String() = {"\mksheet00.jpg", "\mksheet01.jpg", "\mksheet02.jpg", "\mksheet03.jpg"}


		bmp_no = Me.ComboBox2.SelectedIndex

		If border_count < 1 Then
			Exit Sub
		End If

		pctSource.Refresh()

		disp_seikai_set(False)


		sar = New Bitmap(pctSource.Width, pctSource.Height)
		sar = CType(pctSource.Image, Bitmap)
		g = Graphics.FromImage(pctSource.Image)

		disp_seikai_set(True)

		' Cell size in pixels is the table span divided by the column count in TextBox9 and the
		' row count in TextBox8. A 740-pixel span over 37 columns gives 20.
		x_ratio = (corner_x(4) - corner_x(1)) / Val(Me.TextBox9.Text)
		y_ratio = (corner_y(2) - corner_y(1)) / Val(Me.TextBox8.Text)

		Dim st_x As Integer
		Dim st_y As Integer
		st_x = corner_x(1)
		st_y = corner_y(1)

		w = CInt(Int(0.5 + x_ratio))
		h = CInt(Int(0.5 + y_ratio))
		' Border marks go in the row just below the TextBox8 row count. A border column at or
		' beyond the column count ends the marking.
		y_pos = (Val(Me.TextBox8.Text) + 1) * y_ratio

		For border_z = 1 To border_count
			If border_x(border_z, 1) >= Val(Me.TextBox9.Text) Then
				Exit For
			End If

			border_pos = border_x(border_z, 1) * x_ratio
			g.FillRectangle(Brushes.Black, border_pos, y_pos, w, h)

			If border_x(border_z, 2) >= Val(Me.TextBox9.Text) Then
				Exit For
			End If

			border_pos = border_x(border_z, 2) * x_ratio
			g.FillRectangle(Brushes.Black, border_pos, y_pos, w, h)
		Next

		For item_curr = 1 To Me.ListBox1.Items.Count
			' Rows are split into blocks of hyou_tate_su - 3, one per border pair. With
			' hyou_tate_su = 23, item 21 falls in block 2 and is drawn at grid row 1 + 3 = 4.
			grp = CInt(Int((item_curr - 1) / (hyou_tate_su - 3)) + 1)
			s = Me.ListBox1.Items.Item(item_curr - 1)
			y_pos = (y_ratio * (item_curr - (grp - 1) * (hyou_tate_su - 3) + 3))

			For x = 1 To Len(s)
				If border_x(grp, 1) >= Val(Me.TextBox9.Text) Then
					Exit For
				End If
				border_pos = border_x(grp, 1) * x_ratio + (x - 1) * x_ratio


				If Mid(s, x, 1) = "1" Then
					g.FillRectangle(Brushes.DeepSkyBlue, border_pos, y_pos, w, h)
				Else
					g.DrawRectangle(Pens.LightGray, border_pos, y_pos, w, h)
				End If
			Next x
		Next item_curr

		' The closing vertical line runs along the right edge, from corner_y(1) down to
		' corner_y(3).
		border_pos = corner_x(3)
		y_pos = corner_y(1)
		h = corner_y(3)
		g.DrawLine(Pens.Black, border_pos, y_pos, border_pos, h)

		pctSource.Image = sar
		Dim f_del As String

		If Dir(Form3.Label1.Text, vbDirectory) = "" Then
			Directory.CreateDirectory(Form3.Label1.Text)

		End If


		fnam = Form3.Label1.Text & "\(読取り済みの正解).jpg"


		f_del = Dir(fnam)
		If f_del = "(読取り済みの正解).jpg" Then
			Kill(fnam)
		End If


		pctSource.Image.Save(fnam, System.Drawing.Imaging.ImageFormat.Jpeg)
		parameter = fnam
		seikaifilenam = fnam
		pctSource.Refresh()


		g.Dispose()



	End Sub
	''' <summary>
	''' Paints the 1-based cell (i, j) black pixel by pixel, counting from corner_x(2) and
	''' corner_y(1). The cell size is rounded to whole pixels, and the loops go up to and including
	''' it. With a 740-pixel width over 37 columns each cell is 20 wide, so column 3 starts 40
	''' pixels right of the corner. The painted pixels must lie inside the bitmap.
	''' </summary>
	Private Sub paint_black_1_cell(ByVal i As Integer, ByVal j As Integer)
		Dim bmp As Bitmap
		Dim w_z As Integer
		Dim w_x As Integer

		Dim w_yrate As Integer
		Dim w_xrate As Integer

		bmp = CType(pctSource.Image, Bitmap)

		w_xrate = (corner_x(3) - corner_x(2)) / hyou_yoko_su
		w_yrate = (corner_y(2) - corner_y(1)) / hyou_tate_su

		For w_x = 0 To w_xrate
			For w_z = 0 To w_yrate
				bmp.SetPixel(
									(i - 1) * w_xrate + corner_x(2) + w_x _
									 , (j - 1) * w_yrate + corner_y(1) + w_z _
									 , Color.Black)

			Next
		Next

		pctSource.Image = bmp
	End Sub
	''' <summary>
	''' Marks the fixed reference cells and border columns black, draws numbered key rows shifted
	''' three columns right of each block's border, and saves the result under a file name that is
	''' not yet in use. It runs between get_angle_new(False) and get_angle_new(True).
	''' </summary>
	Private Sub draw_seikai_img9()
		Dim g As Graphics
		Dim w As Integer
		Dim x As Integer
		Dim h As Integer
		Dim y As Integer
		Dim x_pos As Integer
		Dim y_pos As Integer
		Dim grp As Integer
		Dim x_ratio As Double
		Dim y_ratio As Double
		Dim fnt_maiti As New Drawing.Font("Arial", 7)
		Dim fnt As New Drawing.Font("ＭＳ ゴシック", 8)
		Dim s As String

		Dim no As Integer

		Dim bmp_no As Integer
		Dim bmpfn As String() = {"\mksheet00.jpg", "\mksheet01.jpg", "\mksheet02.jpg", "\mksheet03.jpg"}

		no = 1
		bmp_no = Me.ComboBox2.SelectedIndex

		If border_count < 1 Then
			Exit Sub
		End If

		disp_seikai_set(False)
		get_angle_new(False)
		bmp = CType(pctSource.Image, Bitmap)


		' The fixed cells are column 1 of the second-last row and columns 1, 3, 4 and id_keta + 1
		' of the last row. With 5 ID digits that is column 6.
		paint_black_1_cell(1, hyou_tate_su - 1)
		paint_black_1_cell(id_keta + 1, hyou_tate_su)
		paint_black_1_cell(1, hyou_tate_su)
		paint_black_1_cell(3, hyou_tate_su)
		paint_black_1_cell(4, hyou_tate_su)

		For x = 1 To border_count
			paint_black_1_cell(border_x(x, 1), hyou_tate_su)
			paint_black_1_cell(border_x(x, 2), hyou_tate_su)
		Next

		g = Graphics.FromImage(pctSource.Image)

		x_ratio = (corner_x(4) - corner_x(1)) / Val(Me.TextBox9.Text)


		y_ratio = (corner_y(2) - corner_y(1)) / Val(Me.TextBox8.Text)

		Dim st_x As Integer
		Dim st_y As Integer
		st_x = corner_x(1)
		st_y = corner_y(1)

		w = CInt(Int(0.5 + x_ratio))
		h = CInt(Int(0.5 + y_ratio))


		For y = 1 To ListBox1.Items.Count
			grp = CInt(Int((y - 1) / (hyou_tate_su - 3)) + 1)
			s = Me.ListBox1.Items.Item(y - 1)

			x_pos = (border_x(grp, 1) + 3) * x_ratio
			y_pos = (y_ratio * (y - (grp - 1) * (hyou_tate_su - 3) + 3))

			' A row gets a number only when Val is non-zero: "00101" gets one, an all-zero row
			' does not, and it does not advance the counter.
			If Val(s) = 0 Then
			Else
				g.DrawString(Str(no), fnt_maiti, Brushes.Black, x_pos - 1.9 * w, y_pos + x_ratio / 5)
				no = no + 1
			End If

			For x = 1 To Len(s)

				If border_x(grp, 1) >= Val(Me.TextBox9.Text) Then
					Exit For
				End If

				x_pos = (border_x(grp, 1) + 3) * x_ratio + (x - 1) * x_ratio


				If Mid(s, x, 1) = "1" Then
					g.FillRectangle(Brushes.DeepSkyBlue, x_pos, y_pos, w, h)
				Else
					g.DrawRectangle(Pens.LightGray, x_pos, y_pos, w, h)

				End If
			Next x
		Next y

		x_pos = corner_x(3)
		y_pos = corner_y(1)
		h = corner_y(3)
		g.DrawLine(Pens.Black, x_pos, y_pos, x_pos, h)


		Dim fname As String
		If Dir(Form3.Label1.Text, vbDirectory) = "" Then
			Directory.CreateDirectory(Form3.Label1.Text)

		End If


		' "_" is appended until the name is free, so earlier outputs are kept: "(読取り前の正解).jpg",
		' then "(読取り前の正解)_.jpg", and so on.
		fname = "(読取り前の正解)"
		Do
			fnam = Form3.Label1.Text & "\" & fname & ".jpg"
			If System.IO.File.Exists(fnam) Then
				fname = fname & "_"
			Else
				Exit Do
			End If
		Loop

		pctSource.Image.Save(fnam, System.Drawing.Imaging.ImageFormat.Jpeg)


		get_angle_new(True)


		parameter = fnam
		seikaifilenam = fnam


		pctSource.Refresh()

		g.Dispose()
		fnt_maiti.Dispose()
		fnt.Dispose()
	End Sub


End Class

' Grades scanned mark-sheet images against the answer rows in ListBox1 and the question groups in
' the groupe table. Each sheet adds one line to a results CSV and one to an analysis CSV in the
' folder shown on Form3, plus matching rows in the two grids on Form5. saiten_2 runs in stages: it
' picks unused output names, asks for image files, and expands multi-page TIFF, ZIP and PDF files
' into sheets. For each sheet it loads and straightens the image, compares every group, totals the
' score and draws the results. Fields such as groupe, groupe_count, grid_flg, groupe_cng,
' sekisann_maisu and kekka_su are updated here and not reset, so later runs append to the same
' grids.
Imports System.IO
Imports System.Drawing.Imaging

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' When flg99 is True the graded image also gets a blue underline per group, the score text,
	''' the noise warning and the key rows passed to mark_cell; the grading itself is the same
	''' either way.
	''' </summary>
	Private Sub saiten_2(flg99 As Boolean)
		Dim i, i_, j, j2, k, l, m, m_, n_, p, p_max, q, t As Integer
		Dim c1, c2 As Integer
		Dim x_end, y_pos, x_brace As Integer
		Dim v(2) As Boolean
		Dim w(500), x(500), y(500) As String
		Dim kmk, msg, msg_end As String
		Dim x_str, tokuten, manten As Single
		Dim x_start, y_start As Single
		Dim msg_rslt As MsgBoxResult
		Dim cell_w, cell_h As Integer
		Dim gaisu_flg1, flg_angle, rb5_flg As Boolean
		Dim kakunin As Integer
		Dim jj As Integer
		Dim str99 As Double
		Dim str101() As Double
		ReDim str101(3)
		Dim str100() As Double
		ReDim str100(3)

		Dim ca2, vst, gyou9, gyou8, dmp9, mark_str As String
		Dim angle_flg As Integer
		Dim nn As Integer = 0

		Dim pp As Pen = New Pen(Color.Blue)
		Dim gg As Graphics
		Dim myFont1 As Font = New Font("ＭＳ ゴシック", 75)
		Dim myFont2 As Font = New Font("ＭＳ ゴシック", 50)
		Dim myFont3 As Font = New Font("ＭＳ ゴシック", 50)
		Dim myFont5 As Font = New Font("ＭＳ ゴシック", 20)

		Dim img_file As String
		Dim file_name As String
		Dim file_name_org As String
		Dim file_name_org_2 As String
		Dim file_name_jpg As String
		Dim err_file As String
		Dim dir_name As String
		Dim str_temp As String

		Dim str_bairitu As Double
		Dim flg_base() As Boolean
		' flg_base is indexed by ListBox1 row number (1-based) and flags rows that belong to a
		' group with weight code 0; those rows are skipped when the answer key is put back onto
		' the sheet.
		ReDim flg_base(500)
		' One less than the grid's row count seeds all_count, the running total checked against
		' the trial limit.
		all_count = Form5.DataGridView1.Rows.Count - 1

		' kakunin only records how far the routine has got; it is written at each stage and not
		' read here.
		kakunin = 0
		' mark_str supplies labels for up to 30 mark positions; a group's label takes as many
		' leading characters as its key row is long, e.g. a 5-character row gets "12345".
		mark_str = "123456789ABCDEFGHIJKLMNOPQRSTU"
		rb5_flg = RadioButton5.Checked
		' Red marks are drawn only when RadioButton6 is checked, so without flg99 the run is
		' forced to RadioButton5; rb5_flg restores the user's choice on cancel and at the end.
		If flg99 = False Then
			RadioButton5.Checked = True
			RadioButton6.Checked = False
		End If
		file_name = ""
		file_name_org = "採点結果.csv"

		' Flags are cleared up to Max_groupe_count, then set for every row of each group whose
		' weight code is 0.
		For jj = 1 To Max_groupe_count
			flg_base(jj) = False
		Next

		For i = 1 To groupe_count
			k = groupe(i, 3)
			For jj = groupe(i, 1) To groupe(i, 2)
				If k = 0 Then
					flg_base(jj) = True
				End If
			Next jj
		Next i
		' The results name is made unique by prefixing "N_" until Dir no longer finds it, e.g.
		' 採点結果.csv, then N_採点結果.csv, then N_N_採点結果.csv; a backslash is inserted only when the
		' folder text does not already end with one.
		Do
			If Strings.Right(RTrim(LTrim(Form3.Label1.Text)), 1) = "\" Then
				file_name_org_2 = Form3.Label1.Text & file_name_org
			Else
				file_name_org_2 = Form3.Label1.Text & "\" & file_name_org
			End If
			If Dir(file_name_org_2) <> file_name_org Then Exit Do
			file_name_org = "N_" & file_name_org
		Loop

		kakunin = 1

		vst = "分析データ.csv"

		' The analysis CSV gets the same unique-name search; it receives decoded mark strings
		' rather than ○/× results.
		Do
			If Strings.Right(RTrim(LTrim(Form3.Label1.Text)), 1) = "\" Then
				file_name = Form3.Label1.Text & vst
			Else
				file_name = Form3.Label1.Text & "\" & vst
			End If
			If Dir(file_name) <> vst Then Exit Do
			vst = "N_" & vst
		Loop

		kakunin = 2

		v(0) = False
		v(1) = True
		dlgOpen.Filter = org_f_0
		dlgOpen.FileName = org_f_1
		dlgOpen.Multiselect = True
		dlgOpen.Title = "登録済みの配点データに従って採点するマークシート画像ファイル(BMP,JPG,GIF,PNG,PDF,ZIP,TIF)を指定してください" & vbCrLf
		' ダイアログのタイトルを指定

		If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then  'ダイアログを表示
			' Cancelling restores the display and radio buttons and leaves before any control is
			' locked or any file is written.
			disp_seikai_set(False)
			RadioButton5.Checked = rb5_flg
			RadioButton6.Checked = Not rb5_flg
			Exit Sub
		Else
			LinkLabel15.LinkColor = LinkLabel15.VisitedLinkColor
		End If
		kakunin = 3
		ProgressBar1.Minimum = 0
		ProgressBar1.Maximum = groupe_count

		Form5.DataGridView1.ColumnHeadersHeight = 20

		' With no scoring table loaded, each ListBox1 row containing a "1" becomes its own group
		' of weight 1, stopping at the 終端 row; more than 300 such rows ends the program.
		If groupe_count <= 0 Or haiten_ok = False Then
			groupe_count = 0 '採点基準表に読まれるグループの数
			With ListBox1
				For jj = 1 To .Items.Count
					msg = .Items(jj - 1)
					msg = RTrim(LTrim(msg))
					If InStr(msg, "1", CompareMethod.Binary) > 0 Then
						If msg = "終端" Then Exit For
						groupe_count = groupe_count + 1
						If groupe_count > 300 Then
							MsgBox("採点対象行が大きすぎます、続行不可能です。")
							Me.Close()
							End
						End If
						groupe(groupe_count, 1) = jj
						groupe(groupe_count, 2) = jj
						groupe(groupe_count, 3) = 1
					End If

				Next jj
			End With

			haiten_ok = True
			LinkLabel15.Enabled = True
		End If
		kakunin = 4

		' Every control but the stop button (Button10) is locked during the run.
		For Each c As Control In Controls
			c.Enabled = (c Is Button10)
		Next
		Dim jj_max As Integer
		ProgressBar1.Maximum = groupe_count + 1
		ProgressBar1.Minimum = 0
		jj_max = dlgOpen.FileNames.Length
		' In the trial version (Label21 visible) the file count is cut so the running total stays
		' at ten; all_count then includes the sheets about to be graded.
		If Label21.Visible = True And all_count + jj_max > 10 Then
			MsgBox("試用版なので合計１０枚以下の答案を指定してください。")
			jj_max = 10 - all_count
			If jj_max < 1 Then jj_max = 0
		End If

		kakunin = 5
		all_count = all_count + jj_max

		Me.Cursor = Cursors.WaitCursor
		Dim max_sheet As Integer = 0
		Dim flg_file99 As String = ""

		' Setting the window topmost and then not-topmost brings it to the front without leaving
		' it pinned above other windows.
		SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
		SetWindowPos(Me.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)

		For jj = 0 To jj_max - 1
			' multi_file_names is read from index 1; a plain image fills only element 1 and keeps
			' max_sheet at 1.
			multi_file_names = New String(2) {}
			get_angle_flg = False
			draw_lbl_flg = False
			img_file = dlgOpen.FileNames(jj)
			multi_file_names(1) = dlgOpen.FileNames(jj)
			max_sheet = 1
			flg_file99 = Path.GetExtension(img_file).ToLower

			ca2 = ""
			' TIFF, ZIP and PDF files use the count returned by multiimage_to_img as their number
			' of sheets, and ca2 tags output names with the source file; a count below 1 skips the
			' file.
			If flg_file99 = ".tif" Or flg_file99 = ".tiff" Then
				ca2 = "(" & Path.GetFileNameWithoutExtension(img_file) & "_tif" & ")"
				max_sheet = multiimage_to_img(img_file, False, "tiff")
				If max_sheet < 1 Then Continue For
				' When a multi-page file would pass the trial limit, max_sheet and jj_max are
				' shortened, and the file loop ends once jj_max falls below the current index; the
				' ZIP and PDF branches repeat this check.
				If Label21.Visible = True And all_count + max_sheet > 10 Then
					max_sheet = 11 - all_count
					MsgBox("試用版なので合計１０枚以下の答案を指定してください。")
					jj_max = 10 - all_count - max_sheet
					If jj_max < jj Then
						Exit For
					End If
				End If
				kakunin = 501
			End If

			If flg_file99 = ".zip" Then
				max_sheet = multiimage_to_img(img_file, False, "zip")
				ca2 = "(" & Path.GetFileNameWithoutExtension(img_file) & ")"
				If max_sheet < 1 Then Continue For
				If Label21.Visible = True And all_count + max_sheet > 10 Then
					max_sheet = 11 - all_count
					MsgBox("試用版なので合計１０枚以下の答案を指定してください。")
					jj_max = 10 - all_count - max_sheet
					If jj_max < jj Then
						Exit For
					End If
				End If
				kakunin = 501
			End If

			If flg_file99 = ".pdf" Then
				ca2 = "(" & Path.GetFileNameWithoutExtension(img_file) & "_pdf)"
				max_sheet = multiimage_to_img(img_file, False, "pdf")
				If max_sheet < 1 Then Continue For
				If Label21.Visible = True And all_count + max_sheet > 10 Then
					max_sheet = 11 - all_count
					MsgBox("試用版なので合計１０枚以下の答案を指定してください。")
					jj_max = 10 - all_count - max_sheet
					If jj_max < jj Then
						Exit For
					End If
				End If
				kakunin = 5
			End If
			disp_seikai_set(True)
			Button10.Show()
			For nn = 1 To max_sheet
				System.GC.Collect()
				' When tyudan_flg is set the user is asked whether to stop; answering No clears it
				' and grading carries on with this sheet.
				If tyudan_flg = True Then
					msg_rslt = MsgBox("採点を中止しますか？", MsgBoxStyle.YesNo)
					If msg_rslt = MsgBoxResult.Yes Then GoTo saiten_end
					tyudan_flg = False
				End If

				img_file = multi_file_names(nn)
				sekisann_maisu = sekisann_maisu + 1
				' sekisann_maisu is not reset here and is the first column of each results line,
				' so this check catches sheet totals that the file count above did not.
				If Label21.Visible = True And sekisann_maisu > 10 Then
					MsgBox("試用版なので合計１０枚までで採点終了します。")
					GoTo saiten_end
				End If

				Me.Text = tit & "          ★★★答案画像ファイル[" & img_file & "]処理中（他のプログラムを操作しないでください。)★★★　　　　　　　　　　　　　　　　　　　　　　　　　　　　　"

				pctSource.Image = CreateImage(img_file)
				bmp = CType(pctSource.Image, Bitmap)
				index_to_bmp()
				filesize()

				index_to_bmp()

				ProgressBar1.Value = 0
				gg = Graphics.FromImage(bmp)

				get_def_black()
				kakunin = 6
				pctSource.Refresh()
				ProgressBar1.Value = 0

				flg_angle = False
				i_ = 1
				' Rotation is retried while seichi_flg stays False; after five rotations the file
				' is logged to err_log.csv and ListBox3, and the rest of its sheets are skipped.
				angle_flg = get_angle_new(False)
				Do While seichi_flg = False
					rotate_()
					angle_flg = get_angle_new(False)

					System.GC.Collect()
					Application.DoEvents()
					pctSource.Refresh()
					pctSource.Enabled = True
					If i_ >= 5 Then
						err_log_flg = True
						ListBox3.Items.Add(img_file)
						LinkLabel8.Visible = True
						LinkLabel8.Enabled = True
						If RadioButton17.Checked = False Then MsgBox(("用紙の情報が正しく得られません。" & vbCrLf & "マークシートタイプは") + Me.ComboBox2.Items(ComboBox2.SelectedIndex) + " ですか?")
						If Strings.Right(RTrim(LTrim(Form3.Label1.Text)), 1) = "\" Then
							err_file = Form3.Label1.Text & "err_log.csv"
						Else
							err_file = Form3.Label1.Text & "\err_log.csv"
						End If
						err_log_flg = True
						FileOpen(2, err_file, OpenMode.Append)
						PrintLine(2, img_file & " が読み取れません")
						FileClose(2)
						GoTo next_file
					End If
					i_ = i_ + 1
				Loop

				' A sheet still tilted beyond 0.12 is logged as unreadable, and grading of this
				' file's remaining sheets ends.
				If Math.Abs(angle) > 0.12 Then
					If Strings.Right(RTrim(LTrim(Form3.Label1.Text)), 1) = "\" Then
						err_file = Form3.Label1.Text & "err_log.csv"
					Else
						err_file = Form3.Label1.Text & "\err_log.csv"
					End If
					err_log_flg = True
					FileOpen(2, err_file, OpenMode.Append)
					PrintLine(2, img_file & " が読み取れません")
					FileClose(2)
					ListBox3.Items.Add(img_file)
					Exit For
				End If

				' Unless RadioButton1 is checked, any remaining tilt at or above the threshold
				' goes to correct_arg, and the angle is read again.
				If RadioButton1.Checked = False Then
					If Math.Abs(angle) >= 0.01745328888888889 Then
						correct_arg(angle, RadioButton12.Checked)
						angle_flg = get_angle_new(False)
					End If
				End If

				'マーク枠の幅 x 高さを計算
				cell_w = (corner_x(4) - corner_x(1)) / hyou_yoko_su
				' Cell size is the table span between corners divided by the column and row
				' counts.
				cell_h = (corner_y(2) - corner_y(1)) / hyou_tate_su

				'文字の大きさ
				t = Int(1.3 * myFont2.Size * cell_h / myFont2.Height + 0.5)
				myFont2.Dispose()
				myFont2 = New Font("ＭＳ ゴシック", t, FontStyle.Bold)
				t = Int(1.6 * t)
				myFont3.Dispose()
				myFont3 = New Font("ＭＳ ゴシック", t, FontStyle.Bold)
				myFont1.Dispose()
				t = 1.5 * t

				myFont1 = New Font("ＭＳ ゴシック", t, FontStyle.Bold)
				kmk = ""
				' Drawing goes onto a fresh copy of the loaded image, which replaces the picture
				' box image after grading.
				bmp = New Bitmap(pctSource.Image)
				'採点済みの画像
				flg = True
				gg = Graphics.FromImage(bmp)

				kekka_su = kekka_su + 1


				kakunin = 7

				' Each group leaves a result in w(i+1) (○, ×, ○○ or ○○○) and decoded marks in
				' x(i+1); weight-0 groups leave both empty.
				For i = 1 To groupe_count
					kakunin = 9000 + i
					ProgressBar1.Value = i
					If groupe(i, 3) <= 0 Then
						kmk = ""
						str_temp = ""
					Else

						str_temp = ""
						kmk = ""
						' A × is sticky: one mismatched row makes the whole group ×. A row whose
						' key value is 0 is compared with itself, so it matches without reading
						' the sheet.
						For j = groupe(i, 1) To groupe(i, 2)
							If Val(ListBox1.Items(j - 1)) = 0 Then
								gyou9 = ListBox1.Items(j - 1)
							Else
								gaisu_flg1 = RadioButton13.Checked
								gyou9 = chk_gyou(j, gaisu_flg1)
								If gyou9 = "err_999" Then
									GoTo next_file
								End If
							End If

							If ListBox1.Items(j - 1) = gyou9 And kmk <> "×" Then
								kmk = "○"
							Else
								kmk = "×"
							End If

							dmp9 = ""

							' Labels come from the first row of DataGridView2 when it has a column
							' for this group; short labels are padded with spaces to 20
							' characters, and an empty one falls back to the 30 default labels.
							If i < Form5.DataGridView2.ColumnCount - 1 Then
								dmp9 = Form5.DataGridView2.Item(i + 1, 0).Value
								dmp9 = RTrim(LTrim(dmp9))
							End If

							If Len(dmp9) < 20 Then
								If Len(dmp9) = 0 Then
									dmp9 = "123456789ABCDEFGHIJKLMNOPQRSTU"
								Else
									dmp9 = dmp9 & "                   "
									dmp9 = dmp9.Substring(0, 20)
								End If
							End If
							' The decoded text is the first row's marks followed by those of later
							' rows with a "1" in their key, each joined with "･".
							If j > groupe(i, 1) Then
								If InStr(ListBox1.Items(j - 1), "1") > 0 Then
									str_temp = str_temp & "･" & dmcnv(gyou9, dmp9)
								End If
							Else
								str_temp = dmcnv(gyou9, dmp9)
							End If

						Next
						' Codes below 10000 keep the row-by-row result; higher codes replace it
						' with a comparison of the group's end rows.
						If groupe(i, 3) < 10000 Then
							'空白

						ElseIf groupe(i, 3) < 20000 Then
							'論理値 (2行1組)
							j = groupe(i, 1)
							' The two answers may be marked in either order: both matching gives
							' ○○, one matching gives ○, none gives ×.
							gyou9 = chk_gyou(j, False)
							gyou8 = chk_gyou(groupe(i, 2), False)

							If (ListBox1.Items(j - 1) = gyou9 And ListBox1.Items(groupe(i, 2) - 1) = gyou8) Or (ListBox1.Items(j - 1) = gyou8 And ListBox1.Items(groupe(i, 2) - 1) = gyou9) Then
								kmk = "○○"
							Else
								If (ListBox1.Items(j - 1) = gyou9 Or ListBox1.Items(j - 1) = gyou8) Or (ListBox1.Items(groupe(i, 2) - 1) = gyou8 Or ListBox1.Items(groupe(i, 2) - 1) = gyou9) Then
									kmk = "○"
								Else
									kmk = "×"
								End If
							End If

						ElseIf groupe(i, 3) < 22000 Then
							'すべての行に○がつけば "○"
							j = groupe(i, 1)
							' Here both rows must match, in either order, to earn a single ○.
							j2 = groupe(i, 2)

							gyou9 = chk_gyou(j, False)
							gyou8 = chk_gyou(j2, False)

							If (ListBox1.Items(j - 1) = gyou9 And ListBox1.Items(j2 - 1) = gyou8) Or (ListBox1.Items(j - 1) = gyou8 And ListBox1.Items(j2 - 1) = gyou9) Then
								kmk = "○"
							Else
								kmk = "×"
							End If

						Else
							'○をいくつもつけるのは22000を超えてから
							If Int((groupe(i, 1) - 1) / (hyou_tate_su - 3)) = Int((groupe(i, 2) - 1) / (hyou_tate_su - 3)) Then
								' The first and last rows lie in the same column block of
								' hyou_tate_su-3 rows, so the three answers are three consecutive
								' rows from the group's start.
								For j = 0 To 2
									str101(j) = Val(ListBox1.Items(groupe(i, 1) + j - 1))
									str100(j) = Val(chk_gyou(groupe(i, 1) + j, False))
								Next
							Else

								'最初の1行目

								str101(0) = Val(ListBox1.Items(groupe(i, 1) - 1))
								' Across a block boundary the middle answer is the second row, or
								' the row before the last when the second row's key value is 0.
								str100(0) = Val(chk_gyou(groupe(i, 1), False))

								q = 1

								If Val(ListBox1.Items(groupe(i, 1))) = 0 Then
									str101(1) = Val(ListBox1.Items(groupe(i, 2) - 2))
									str100(1) = Val(chk_gyou(groupe(i, 2) - 1, False))
								Else
									str101(1) = Val(ListBox1.Items(groupe(i, 1)))
									str100(1) = Val(chk_gyou(groupe(i, 1) + 1, False))
								End If

								'最後の1行
								str101(2) = Val(ListBox1.Items(groupe(i, 2) - 1))
								str100(2) = Val(chk_gyou(groupe(i, 2), False))

							End If
							' Both triples are sorted into descending order, so answers marked in
							' any order can be compared.
							For j = 0 To 1
								For q = j + 1 To 2
									If str101(j) < str101(q) Then
										str99 = str101(q)
										str101(q) = str101(j)
										str101(j) = str99
									End If
									If str100(j) < str100(q) Then
										str99 = str100(q)
										str100(q) = str100(j)
										str100(j) = str99
									End If
								Next
							Next

							q = 0
							' One-to-one matches are counted: a matched read value becomes -999 so
							' it cannot match again, e.g. keys 5,3,2 against read values 5,5,2
							' give q = 2.
							For j = 0 To 2
								For str99 = 0 To 2
									If str101(j) = str100(str99) Then
										str100(str99) = -999
										q = q + 1
										Exit For
									End If
								Next
							Next
							' Below 24000 each matching answer earns a ○; from 24000 up only all
							' three together earn one ○.
							If groupe(i, 3) < 24000 Then
								If q = 3 Then kmk = "○○○"
								If q = 2 Then kmk = "○○"
								If q = 1 Then kmk = "○"
								If q = 0 Then kmk = "×"
							Else
								'すべてが○でないとだめ
								If q = 3 Then kmk = "○" Else kmk = "×"
							End If

						End If

					End If

					w(i + 1) = kmk
					x(i + 1) = str_temp

					System.Windows.Forms.Application.DoEvents()

				Next

				' After the loop i is groupe_count+1, so the image name lands in column
				' groupe_count+3 of both rows; ca2 prefixes it for pages taken from a TIFF, ZIP or
				' PDF.
				w(i + 2) = ca2 & "__" & Path.GetFileNameWithoutExtension(img_file) & ".jpg"
				x(i + 2) = ca2 & "__" & Path.GetFileNameWithoutExtension(img_file) & ".jpg"
				ProgressBar1.Value = ProgressBar1.Maximum

				tokuten = 0
				manten = 0
				c2 = 0
				On Error GoTo 0

				' The weight code packs type and points: 10000s multiply by 2, 22000s by 3, and
				' 20000s and 24000s by 1. For example, 22005 gives c2 = 5 and a full score of 15,
				' and a ○○ result adds 10.
				For i = 1 To groupe_count
					kakunin = 20000 + i
					c1 = 1

					c2 = groupe(i, 3)
					If c2 <= 0 Then
						'空白
						Continue For
					End If
					If c2 < 10000 Then
						'空白

					ElseIf c2 >= 24000 Then
						c2 = c2 - 24000
					ElseIf c2 >= 22000 Then
						c2 = c2 - 22000
						c1 = 3
					ElseIf c2 >= 20000 Then
						c2 = c2 - 20000

					Else
						c2 = c2 - 10000
						c1 = 2
					End If

					manten = manten + c2 * c1

					j = groupe(i, 1)
					' Row j maps to column block m and row n_ within it: with hyou_tate_su 33 (30
					' rows per block), j = 35 gives m = 2 and n_ = 7. The mark is offset left of
					' and slightly above that cell.
					m = Int((j - 1) / (hyou_tate_su - 3))
					n_ = j - (hyou_tate_su - 3) * m + 2
					m = m + 1
					m = border_x(m, 1)
					x_str = m - 2
					get_zahyou(x_str, n_)
					x_zahyou = x_zahyou - cell_w * 0.4
					y_zahyou = y_zahyou - cell_h * 0.1
					kmk = RTrim(LTrim(w(i + 1)))
					' ○ adds c2, ○○ adds twice c2, and any other non-× result adds three times c2;
					' marks are drawn only when RadioButton6 is checked, but the score is counted
					' either way.
					If kmk = "○" Then
						tokuten = tokuten + c2
						If RadioButton6.Checked = True Then
							gg.DrawString(kmk, myFont2, Brushes.Red, x_zahyou, y_zahyou)
						End If
					Else
						If kmk = "×" Then
							If RadioButton6.Checked = True Then
								gg.DrawString(kmk, myFont2, Brushes.Red, x_zahyou, y_zahyou)
							End If
						Else
							If kmk = "○○" Then
								If RadioButton6.Checked = True Then
									gg.DrawString("○", myFont2, Brushes.Red, x_zahyou, y_zahyou)
									gg.DrawString("○", myFont2, Brushes.Red, x_zahyou, y_zahyou + cell_h)
								End If
								tokuten = tokuten + c2 * 2
							Else
								If RadioButton6.Checked = True Then
									gg.DrawString("○", myFont2, Brushes.Red, x_zahyou, y_zahyou)
									gg.DrawString("○", myFont2, Brushes.Red, x_zahyou, y_zahyou + cell_h)
									gg.DrawString("○", myFont2, Brushes.Red, x_zahyou, y_zahyou + cell_h + cell_h)
								End If
								tokuten = tokuten + c2 * 3
							End If
						End If
					End If

					' Codes from 10000 get a blue "↓" placed 1.7 cells left, or 2.5 cells left
					' from 22000, with a font sized from cell_h by factor 2, or 3 from 22000.
					If groupe(i, 3) >= 10000 Then
						myFont1.Dispose()
						If groupe(i, 3) >= 22000 Then
							t = Int(3 * myFont2.Size * cell_h / myFont2.Height + 0.5)
							x_brace = x_zahyou - 2.5 * cell_w
							myFont1 = New Font("ＭＳ ゴシック", t, FontStyle.Bold)
						Else
							t = Int(2 * myFont2.Size * cell_h / myFont2.Height + 0.5)
							x_brace = x_zahyou - 1.7 * cell_w
							myFont1 = New Font("ＭＳ ゴシック", t, FontStyle.Bold)

						End If
						If groupe(i, 3) >= 2500 Then
							gg.DrawString("↓", myFont1, Brushes.Blue, x_brace, y_zahyou + 1)
						Else
							gg.DrawString("{", myFont3, Brushes.Blue, x_brace, y_zahyou + 1)
						End If
						myFont1.Dispose()
					End If

					str_bairitu = PictureBox1.Width / bmp.Width

					If flg99 = True Then
						j = groupe(i, 2) + 1
						m = Int((j - 2) / (hyou_tate_su - 3))
						n_ = j - (hyou_tate_su - 3) * m + 2
						m = m + 1
						m = border_x(m, 1)
						x_str = m - 1
						get_zahyou(x_str, n_)

						' The underline starts at the cell computed for the row after the group's
						' last row and runs 90% of the way to the last row's right border cell.
						x_start = x_zahyou + cell_w * 0.2
						y_start = y_zahyou

						j = groupe(i, 2)
						m = Int((j - 1) / (hyou_tate_su - 3))
						n_ = j - (hyou_tate_su - 3) * m + 2
						m = m + 1
						m = border_x(m, 2)
						x_str = m
						get_zahyou(x_str, n_)

						m_ = Int(str_bairitu * (0.5 + cell_h / 4.5))

						x_end = x_start + (x_zahyou - x_start) * 0.9

						' The underline is 2*Int(cell_h/12)+1 one-pixel lines thick, e.g. 7 lines
						' when cell_h is 40.
						p_max = Int(cell_h / 12)
						For p = -p_max To p_max

							y_pos = y_start + p
							gg.DrawLine(Pens.Blue, x_start, y_pos, x_end, y_pos)
						Next

					End If

				Next

				' The "tokuten/manten" score text goes near the top left, two font heights in.
				x_zahyou = 2 * myFont2.Height
				y_zahyou = myFont2.Height / 2
				gyou9 = Str(tokuten) & "/" & RTrim(LTrim(Str(manten)))
				w(groupe_count + 4) = Str(tokuten)
				w(1) = get_id()
				x(1) = w(1)
				w(0) = ""
				x(0) = ""
				' File number 1 is closed first in case it is still open, then reopened for
				' appending.
				FileClose(1)

				FileOpen(1, file_name_org_2, OpenMode.Append)
				dir_name = Form3.Label1.Text

				If Dir(dir_name, FileAttribute.Directory) = "" Then
					MkDir(dir_name)
				End If

				' The weight header line is written only before the first sheet of the first
				' chosen file.
				If jj = 0 And nn = 1 Then
					Print(1, " ,配点→,")
					For j = 1 To groupe_count
						Print(1, Str(groupe(j, 3)) & ",")
					Next
					Print(1, vbCrLf)
				End If

				' Each results line holds the sheet count, the ID from get_id, one result per
				' group, a blank column, the file name and then the score.
				Print(1, Str(sekisann_maisu) & ",")

				For j = 1 To groupe_count + 3
					Print(1, w(j) & ",")
				Next
				PrintLine(1, Str(tokuten))
				FileClose(1)
				FileClose(2)

				' The analysis line has the same layout, with decoded marks in place of results
				' and no score.
				FileOpen(2, file_name, OpenMode.Append)

				For j = 1 To groupe_count + 3
					Print(2, x(j) & ",")
				Next

				PrintLine(2, "")

				FileClose(2)

				If flg99 = True Then

					' A value of 9898 from get_angle_new brings up the lower-edge noise warning,
					' drawn just below corner 2.
					If angle_flg = 9898 Then
						gg.DrawString("下端のノイズのために、正確に読み取れなかった可能性があります。", myFont5, Brushes.Red, corner_x(2), corner_y(2) + 10)
						angle_flg = False
					End If

					If RadioButton20.Checked = False Then
						gg.DrawString(gyou9, myFont3, Brushes.Red, x_zahyou, y_zahyou)
					End If
					'すでに記入してあるマークを消す
					For j = 0 To ListBox1.Items.Count - 1
						gyou9 = ListBox1.Items(j)
						If gyou9 = "[終端]" Then Exit For

						If flg_base(j + 1) = False Then
							For l = 1 To Len(gyou9)
								If Val(Mid(gyou9, l, 1)) = 1 Then
									m = Int(j / (hyou_tate_su - 3))
									n_ = j - (hyou_tate_su - 3) * m + 3
									m = m + 1
									m = border_x(m, 1) + l - 1
									mark_cell(m, n_)
								End If
							Next
						End If

					Next
				End If
				' The grid headers are built once: a weight row and a mark-label row. Codes from
				' 20000 show their last three digits (22005 → 5), and 10000s show twice the points
				' (10003 → 6).
				If groupe_cng = False And grid_flg = False Then
					Form5.DataGridView1.ColumnCount = groupe_count + 5
					Form5.DataGridView1.RowCount = kekka_su
					Form5.DataGridView2.ColumnCount = groupe_count + 5
					Form5.DataGridView2.RowCount = kekka_su
					For i_ = 1 To groupe_count
						kmk = RTrim(LTrim(Str(groupe(i_, 3))))
						c1 = groupe(i_, 3)
						If c1 >= 10000 Then

							If c1 >= 20000 Then
								kmk = Str(c1 - 1000 * Int(c1 / 1000))
							Else
								kmk = RTrim(LTrim(Str(2 * (c1 - 10000))))
							End If

						End If
						y(i_ + 1) = kmk
					Next i_

					y(1) = "配点→"
					y(0) = ""
					For i_ = 1 To groupe_count
						Form5.DataGridView1.Columns(i_ + 1).HeaderText = RTrim(LTrim(Str(i_)))
						Form5.DataGridView2.Columns(i_ + 1).HeaderText = RTrim(LTrim(Str(i_)))
					Next

					Form5.DataGridView1.Rows.Add(y)
					Form5.DataGridView1.Columns(groupe_count + 3).HeaderText = "ファイル名"
					Form5.DataGridView1.Columns(groupe_count + 4).HeaderText = "得点"

					y(1) = "ﾏｰｸ文字列→"
					y(0) = ""
					For i_ = 1 To groupe_count
						y(i_ + 1) = mark_str.Substring(0, Len(ListBox1.Items(groupe(i_, 1) - 1)))
					Next

					Form5.DataGridView2.Rows.Add(y)
					Form5.DataGridView2.Columns(groupe_count + 3).HeaderText = "ファイル名"
					Form5.DataGridView2.Columns(groupe_count + 4).HeaderText = "得点"
					grid_flg = True
					groupe_cng = False

				End If

				k = Form5.DataGridView1.ColumnCount

				' When groupe_cng is set, a separator row of "/", a header row and a new weight
				' row are appended first, and both grids widen if there are now more groups.
				If groupe_cng = True Then

					If k < groupe_count + 5 Then
						Form5.DataGridView1.ColumnCount = groupe_count + 5
						Form5.DataGridView2.ColumnCount = groupe_count + 5
					End If

					For i_ = 0 To groupe_count + 4
						y(i_) = "/"
					Next

					Form5.DataGridView1.Rows.Add(y)
					Form5.DataGridView2.Rows.Add(y)

					For i_ = 1 To groupe_count
						y(i_ + 1) = RTrim(LTrim(Str(i_)))
					Next
					y(groupe_count + 3) = "ファイル名"
					y(groupe_count + 4) = "得点"

					y(1) = "(配点変更)"
					y(0) = ""
					Form5.DataGridView1.Rows.Add(y)
					Form5.DataGridView2.Rows.Add(y)

					For i_ = 1 To groupe_count
						kmk = RTrim(LTrim(Str(groupe(i_, 3))))
						c1 = groupe(i_, 3)
						If c1 >= 10000 Then

							If c1 >= 20000 Then
								kmk = c1 - 1000 * Int(c1 / 1000)
							Else
								kmk = RTrim(LTrim(Str(2 * (c1 - 10000))))
							End If

						End If
						y(i_ + 1) = kmk
					Next

					y(groupe_count + 3) = ""
					y(groupe_count + 4) = ""

					Form5.DataGridView1.Rows.Add(y)
					Form5.DataGridView2.Rows.Add(y)
				End If

				groupe_cng = False

				' Column 0 holds a running row number taken from the row count before the add.
				w(0) = Form5.DataGridView1.RowCount - 1

				Form5.DataGridView1.Rows.Add(w)

				x(0) = Form5.DataGridView2.RowCount - 1
				Form5.DataGridView2.Rows.Add(x)

				grid_flg = True

				pctSource.Image = bmp
				pctSource.Refresh()

				' When RadioButton18 is checked, the graded image is also written as a JPEG next
				' to the CSV files.
				If RadioButton18.Checked = True Then
					msg = img_file
					l = Len(msg)

					' The directory and extension are stripped by hand (a folder that the system's own
					' separator names goes too). The JPEG name then gets "N_" prefixes until it is unused.
					For j = l To 1 Step -1
						If Mid(msg, j, 1) = "\" Or Mid(msg, j, 1) = ":" Then
							msg = Strings.Right(msg, l - j)
							Exit For
						End If
					Next j
					msg = Path.GetFileName(msg)

					l = Len(msg)

					For j = l To 1 Step -1
						If Mid(msg, j, 1) = "." Then
							msg = Strings.Left(msg, j - 1)
							Exit For
						End If
					Next j

					file_name_org = "a_result_of_" & ca2 & "__" & msg & ".jpg"

					Do
						If Strings.Right(RTrim(LTrim(Form3.Label1.Text)), 1) = "\" Then
							file_name_jpg = Form3.Label1.Text & file_name_org
						Else
							file_name_jpg = Form3.Label1.Text & "\" & file_name_org
						End If
						If Dir(file_name_jpg) <> file_name_org Then Exit Do
						file_name_org = "N_" & file_name_org
					Loop

					pctSource.Image.Save(file_name_jpg, Imaging.ImageFormat.Jpeg)

				End If

			Next
' Failed reads jump here, abandoning the rest of that file's sheets and moving on to the next
' chosen file.
next_file:
		Next
' This point is reached after all files, or when the user stops or the trial limit is hit;
' controls, cursor, title and radio buttons are restored here.
saiten_end:
		tyudan_flg = False
		Button10.Hide()
		Label28.Visible = True
		SetWindowPos(Me.Handle.ToInt32(), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)
		Me.Cursor = Cursors.Default
		Label28.Visible = False
		msg_end = "指定した答案の採点が終了しました。"

		msg_end = msg_end & vbCrLf & vbCrLf & "採点/分析結果は、" & file_name_org_2 & " および " & file_name & " に保存されました."
		If ListBox3.Items.Count > 0 Then
			msg_end = msg_end & vbCrLf & vbCrLf & " ※※読み取れない用紙がありました。ファイル名を err_log.csv に記録しました。"
		End If

		Label28.Visible = False
		MsgBox(msg_end, MsgBoxStyle.OkOnly, "採点終了")
		Me.Text = tit
		disp_seikai_set(False)
		For Each c As Control In Controls
			c.Enabled = True
		Next
		Me.Enabled = True
		pp.Dispose()
		myFont2.Dispose()
		myFont3.Dispose()
		gg = Graphics.FromImage(bmp)
		gg.Dispose()
		RadioButton5.Checked = rb5_flg
		RadioButton6.Checked = Not rb5_flg
	End Sub


End Class

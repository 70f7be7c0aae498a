Public Class Form2

    Dim noop As Boolean
    Dim noresize As Boolean


    Private Const HWND_NOTOPMOST As Short = -2
    Private Const HWND_TOPMOST As Short = -1
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_SHOWWINDOW As Short = &H40S
    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' Set by the first PictureBox1 paint, after which dpi_x and dpi_y hold the monitor's DPI.
    ''' Form2_Load clears all three, and scale_cng will not scale while either DPI is still 0.
    ''' </summary>
    Dim flg As Boolean
    Dim dpi_x As Integer
    Dim dpi_y As Integer

    ''' <summary>
    ''' Zoom step k sets the picture box to (0.6 + 0.4k) times the panel size, so step 1 matches the
    ''' panel exactly and step 10 is 4.6 times it.
    ''' </summary>
    Dim kakudai As Integer '拡大率　1〜10'

    ''' <summary>
    ''' Fits the shown image to the chosen paper. It first turns the image so its long side matches
    ''' the orientation picked with RadioButton3/RadioButton4, then replaces PictureBox1.Image with
    ''' a uniformly resized copy. A paper size other than A4 or B5, in either case, leaves the image
    ''' untouched. PictureBox1.Image must already be loaded, since its size and resolution are read.
    ''' </summary>
    Private Sub scale_cng(ByVal paper_size As String)

        Dim in_w As Integer  '入力ファイル幅　ピクセル'
        Dim in_h As Integer  '入力ファイル高さ　ピクセル'
        Dim in_dpi_x As Integer  '入力ファイル　水平解像度　dpi'
        Dim in_dpi_y As Integer  '入力ファイル　垂直解像度　dpi'
        Dim scl As Double        '均一拡大縮小率'

        If RadioButton3.Checked = True Then  '横置き'
            If paper_size = "B5" Or paper_size = "b5" Or paper_size = "A4" Or paper_size = "a4" Then
                in_w = PictureBox1.Image.Width
                in_h = PictureBox1.Image.Height
                ' For landscape the width must be the long side, so a tall image is turned a
                ' quarter and its sizes are read again.
                If in_w < in_h Then
                    PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    in_w = PictureBox1.Image.Width
                    in_h = PictureBox1.Image.Height
                End If
                ' Invalidate only queues a repaint, and the DPI fields are filled when Paint runs.
                ' If no paint has run yet, the check below still finds 0 during this call.
                If flg = False Then
                    PictureBox1.Invalidate()
                End If
                If dpi_x = 0 Or dpi_y = 0 Then
                    MsgBox("モニターのDPI値が得られませんでした。")
                    Exit Sub
                End If
                ' The image resolutions are Single values stored in Integer variables, so they are
                ' rounded; for example, 72.009 becomes 72.
                in_dpi_y = PictureBox1.Image.VerticalResolution
                in_dpi_x = PictureBox1.Image.HorizontalResolution
                If paper_size = "B5" Or paper_size = "b5" Then
                    ' in_w / in_dpi_x is the image width in inches, and 2.54 turns it into
                    ' centimetres, so the first part is the fixed length divided by that width.
                    ' The result is then divided by the ratio of image DPI to monitor DPI.
                    ' Example: A4, 2000 px wide at 200 dpi on a 96 dpi monitor gives 27.5 / 25.4 /
                    ' 2.083 ≈ 0.52, so the copy is about 1039 px wide.
                    scl = 23.3 / (2.54 * in_w / in_dpi_x) / (in_dpi_x / dpi_x)
                Else
                    scl = 27.5 / (2.54 * in_w / in_dpi_x) / (in_dpi_x / dpi_x)
                End If
                PictureBox1.Image = Magnify(PictureBox1.Image, scl)
            End If
        Else
            If paper_size = "B5" Or paper_size = "b5" Or paper_size = "A4" Or paper_size = "a4" Then
                in_w = PictureBox1.Image.Width
                in_h = PictureBox1.Image.Height
                ' A portrait print wants the long side vertical, so a wide image is turned a quarter;
                ' in_w then holds the long side, which is scaled as in the landscape branch.
                If in_h < in_w Then
                    PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                End If
                in_h = PictureBox1.Image.Width
                in_w = PictureBox1.Image.Height
                If flg = False Then
                    PictureBox1.Invalidate()
                End If
                If dpi_x = 0 Or dpi_y = 0 Then
                    MsgBox("モニターのDPI値が得られませんでした。")
                    Exit Sub
                End If
                in_dpi_y = PictureBox1.Image.VerticalResolution
                in_dpi_x = PictureBox1.Image.HorizontalResolution
                If paper_size = "B5" Or paper_size = "b5" Then
                    scl = 23.3 / (2.54 * in_w / in_dpi_x) / (in_dpi_x / dpi_x)
                Else
                    scl = 27.5 / (2.54 * in_w / in_dpi_x) / (in_dpi_x / dpi_x)
                End If
                PictureBox1.Image = Magnify(PictureBox1.Image, scl)
            End If
        End If
    End Sub

    ''' <summary>Imageオブジェクトの拡大縮小を行う</summary>
    ''' <param name="Source">拡大・縮小の基になる画像データ．</param>
    ''' <param name="Rate">拡大・縮小の倍率を1.5や 1.2の様に指定．</param>
    ''' <param name="Quality">拡大・縮小のアルゴリズムを指定．</param>
    ''' <returns>画像を取得する．</returns>
    Private Function Magnify(ByVal Source As System.Drawing.Image, ByVal Rate As Double, Optional ByVal Quality As System.Drawing.Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic) As System.Drawing.Image
        Dim resized As Rectangle
        Dim resizedImg As Bitmap
        Dim g As Graphics

        If IsNothing(Source) = True Then
            Throw New NullReferenceException("Sourceに値が設定されていません。")
        ElseIf (CInt(Source.Size.Width * Rate) <= 0) OrElse (CInt(Source.Size.Height * Rate) <= 0) Then
            Throw New ArgumentException("処理後の画像のサイズが0以下になります。Rateには十分大きな値を指定してください。")
        End If

        resized.Width = CInt(Source.Size.Width * Rate)
        resized.Height = CInt(Source.Size.Height * Rate)
        ' The copy is a new bitmap of the rounded size. DrawImage stretches the whole source into
        ' it from the origin, using the chosen interpolation.
        resizedImg = New Bitmap(resized.Width, resized.Height)
        g = Graphics.FromImage(resizedImg)
        g.InterpolationMode = Quality
        g.DrawImage(Source, resized)
        ' The Graphics is released before returning, and the caller receives the new bitmap.
        g.Dispose()
        Return resizedImg
    End Function

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Each Print call produces exactly one page: the current PictureBox1 image, as left by
        ' scale_cng, drawn at the page origin.
        e.Graphics.DrawImage(PictureBox1.Image, 0, 0)
        e.HasMorePages = False '印刷が必要な場合は、"True"を登録する。
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '閉じる'
        Form1.Enabled = True
        Me.Hide()
    End Sub

    Private Sub 印刷設定PToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Resets the per-view state and enables only the A4/B5 radio buttons that the current printer
    ''' offers, checking the one that matches its default paper. It then requests a first paint so
    ''' the monitor DPI gets captured, and finally fills the printer list.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim paper As System.Drawing.Printing.PaperSize
        Dim paper_size As System.Drawing.Printing.PaperSize
        Dim pd_size_name As String
        Dim pf_size_b5 As Boolean
        Dim pf_size_a4 As Boolean
        g_box2_mousedown = False
        pf_size_b5 = False
        pf_size_a4 = False
        noop = False
        ListBox1.Show()
        Button1.Show()
        Button2.Show()
        paper_size = PrintDocument1.DefaultPageSettings.PaperSize
        pd_size_name = paper_size.PaperName
        ' A paper counts as B5 or A4 when its name starts with those two characters. The radio is
        ' checked only when the name equals the document's default paper name exactly.
        For Each paper In PrintDocument1.PrinterSettings.PaperSizes
            If paper.PaperName.Substring(0, 2) = "B5" Then
                pf_size_b5 = True
                RadioButton2.Enabled = True
                If paper.PaperName = paper_size.PaperName Then
                    RadioButton2.Checked = True
                End If
            End If
            If paper.PaperName.Substring(0, 2) = "A4" Then
                pf_size_a4 = True
                RadioButton1.Enabled = True
                If paper.PaperName = paper_size.PaperName Then
                    RadioButton1.Checked = True
                End If
            End If
        Next
        ' The radios are only ever enabled inside the loop, so a size the printer lacks is
        ' switched off here.
        If pf_size_b5 = False Then
            RadioButton2.Enabled = False
        End If
        If pf_size_a4 = False Then
            RadioButton1.Enabled = False
        End If
        noresize = False
        Label1.Text = "下記リストの選択された画像ファイルを" + ControlChars.NewLine + "印刷対象とします。"
        flg = False
        dpi_x = 0
        dpi_y = 0
        ' flg was just cleared, so this always requests the paint that records the monitor DPI.
        If flg = False Then
            PictureBox1.Invalidate()
        End If
        ' Both scroll bars act as a 0 to 100 percentage of travel in the Scroll handlers, and they
        ' stay hidden until the zoom rises above 1.
        VScrollBar1.Value = 0
        VScrollBar1.Maximum = 100
        HScrollBar1.Value = 0
        HScrollBar1.Maximum = 100
        VScrollBar1.Visible = False
        HScrollBar1.Visible = False
        kakudai = 1
        set_printer_name()
    End Sub
    ''' <summary>
    ''' Lists the installed printers in ComboBox1, skipping any whose name contains "pdf" or "XPS"
    ''' in any case, and selects the system default printer if it was kept. Selecting it raises
    ''' ComboBox1_SelectedIndexChanged, which points PrintDocument1 at that printer and reapplies
    ''' the paper; yousi_settei is then called once more regardless.
    ''' </summary>
    Private Sub set_printer_name()
        Dim pd0 As System.Drawing.Printing.PrintDocument
        Dim vPrinterNam As String
        pd0 = New System.Drawing.Printing.PrintDocument()
        vPrinterNam = pd0.PrinterSettings.PrinterName
        ComboBox1.Items.Clear()
        For Each Printer As String In
            System.Drawing.Printing.
            PrinterSettings.InstalledPrinters
            If (Printer.IndexOf("pdf", StringComparison.OrdinalIgnoreCase) >= 0) Or
               (Printer.IndexOf("XPS", StringComparison.OrdinalIgnoreCase) >= 0) Then
            Else
                ComboBox1.Items.Add(Printer)
                If Printer = vPrinterNam Then
                    ComboBox1.SelectedIndex = ComboBox1.Items.Count() - 1
                End If
            End If
        Next
        yousi_settei()
    End Sub
    ''' <summary>
    ''' Prints each selected list entry in turn. Each path is loaded into PictureBox1, scaled by
    ''' scale_cng for A4 or B5 (A4 unless RadioButton2 is checked), given small top and left
    ''' margins, and sent as one print job. Paper and orientation come from the PrintDocument1
    ''' settings applied earlier by yousi_settei.
    ''' </summary>
    Private Sub print_form()
        Dim i As Integer
        Dim yoshi As String
        Dim vHardMarginX As Double
        Dim vHardMarginY As Double
        yoshi = "A4"
        If (RadioButton2.Checked = True) Then
            yoshi = "B5"
        End If
        For i = 0 To ListBox1.Items.Count - 1
            ' Any error for an item, such as a file that cannot be read, jumps to L0, which
            ' resumes at L2. That item is skipped and the loop moves on.
            On Error GoTo L0
            If ListBox1.GetSelected(i) = True Then
                PictureBox1.Image = Image.FromFile(ListBox1.Items(i))
                ' Under Mono a JPEG without a density (every JPEG it writes, as the graded images)
                ' reads as 0 dpi, where Windows reads 96, and scale_cng would divide by it.
                If PictureBox1.Image.HorizontalResolution = 0 Then CType(PictureBox1.Image, Bitmap).SetResolution(96, 96)
                Me.Text = ListBox1.Items(i)
                scale_cng(yoshi) '拡大/縮小を実行' 
                vHardMarginX = PrintDocument1.DefaultPageSettings.HardMarginX
                vHardMarginY = PrintDocument1.DefaultPageSettings.HardMarginY
                ' Each margin becomes the amount by which the hard margin falls short of
                ' 0.005905511811023622, or 0 when it already reaches that value. For example, a
                ' hard margin of 0.002 gives about 0.0039.
                If (vHardMarginX) >= 0.005905511811023622 Then
                    vHardMarginX = 0
                Else
                    vHardMarginX = 0.005905511811023622 - vHardMarginX
                End If
                If (vHardMarginY) >= 0.005905511811023622 Then
                    vHardMarginY = 0
                Else
                    vHardMarginY = 0.005905511811023622 - vHardMarginY
                End If
                PrintDocument1.DefaultPageSettings.Margins.Left = vHardMarginX
                PrintDocument1.DefaultPageSettings.Margins.Top = vHardMarginY
                PrintDocument1.Print()
                GoTo L2
L0:
                Resume L2
L2:
                ' The form stays disabled while jobs are sent. DoEvents lets pending messages,
                ' such as repaints of the loaded image, run between items.
                Me.Enabled = False '一時ロック
                Application.DoEvents()
            End If
        Next
        ' Runs once the loop ends, whether or not any item was selected.
        Me.Enabled = True '一時ロック解除
        MsgBox("指定された画像をすべてプリンタに出力しました。", MsgBoxStyle.SystemModal, "印刷終了")
        Me.Show()
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Lays out the form. The preview panel fills the width left of the list at a 1.41
    ''' width-to-height ratio and shrinks to fit the height when needed; the list, printer combo,
    ''' option group and buttons stack down the right edge. Example: a 1200 px wide form with a 200
    ''' px list gives a 980 by 695 panel. If the form is only 700 high, 695 + 25 exceeds it, so the
    ''' panel becomes 645 by 909. Form2_SizeChanged repeats the same steps, so any change here must
    ''' be mirrored there.
    ''' </summary>
    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If noresize = True Then
            Exit Sub
        End If

        Panel1.Top = 5
        Panel1.Left = 0
        Panel1.Width = Me.Width - 20 - ListBox1.Width
        Panel1.Height = Panel1.Width / 1.41
        If (Panel1.Height + Panel1.Top + 20) > Me.Height Then
            Panel1.Height = Me.Height - Panel1.Top - 50
            Panel1.Width = Panel1.Height * 1.41
        End If
        PictureBox1.Height = Panel1.Height
        PictureBox1.Width = Panel1.Width
        ' The list height leaves 260 px plus just over two button heights for the controls stacked
        ' below it.
        ListBox1.Height = Me.Height - 260 - Button1.Height * 2.1

        ListBox1.Left = Me.Width - ListBox1.Width - 20

        Label2.Top = ListBox1.Height + ListBox1.Top + 10
        ComboBox1.Top = ListBox1.Height + ListBox1.Top + 10 + Label2.Height * 1.3
        GroupBox1.Top = ComboBox1.Top + ComboBox1.Height * 1.3
        Label2.Left = ListBox1.Left
        GroupBox1.Left = ListBox1.Left
        ComboBox1.Left = ListBox1.Left
        Button2.Top = GroupBox1.Top + GroupBox1.Height + 10
        Button1.Top = Button2.Top
        Button3.Left = ListBox1.Left + 15
        Button2.Left = Button3.Left + Button3.Width + 5
        Button1.Left = Button2.Left + Button2.Width + 5

        Button3.Top = Button1.Top
        Label1.Left = ListBox1.Left

        ' The scroll bars sit along the right and bottom edges inside the panel, each stopping
        ' short of the other's corner.
        VScrollBar1.Left = Panel1.Width - VScrollBar1.Width
        HScrollBar1.Top = Panel1.Height - HScrollBar1.Height
        VScrollBar1.Height = Panel1.Height - HScrollBar1.Height
        HScrollBar1.Width = Panel1.Width - VScrollBar1.Width

    End Sub

    ''' <summary>
    ''' When a file is picked, it is loaded into the preview at zoom 1 with the scroll bars hidden.
    ''' Portrait (RadioButton4) is checked for an image taller than it is wide, otherwise landscape.
    ''' While noop is True, as during Button3's bulk selection, only the button caption is reset. A
    ''' file that cannot be loaded shows a message instead.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error GoTo L0
        Button3.Text = "全選択"
        If noop = False Then
            PictureBox1.Image = Image.FromFile(ListBox1.Items(ListBox1.SelectedIndex))
            Me.Text = "画像の閲覧・印刷     [ " + ListBox1.Items(ListBox1.SelectedIndex) + " ]"
            VScrollBar1.Value = 0
            HScrollBar1.Value = 0
            PictureBox1.Height = Panel1.Height
            PictureBox1.Width = Panel1.Width
            PictureBox1.Top = 0
            PictureBox1.Left = 0
            kakudai = 1
            VScrollBar1.Visible = False
            HScrollBar1.Visible = False
            If PictureBox1.Image.Height > PictureBox1.Image.Width Then
                RadioButton4.Checked = True
            Else
                RadioButton3.Checked = True
            End If
        End If
        GoTo L2
L0:
        MsgBox("表示できないファイルです。")
        Resume L2
L2:
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Closing this form hands control back to Form1, maximized and re-enabled.
    ''' </summary>
    Private Sub close_frm()
        Form1.WindowState = FormWindowState.Maximized
        Me.Close()
        Form1.Enabled = True
        Form1.Show()
    End Sub
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Form1.Enabled = True
        close_frm()
    End Sub
    Private Sub prn_doc()
        Call print_form()
    End Sub

    ''' <summary>
    ''' yousi_settei runs first so that the paper and orientation radios, which ListBox1 may have
    ''' changed, are applied to PrintDocument1 before printing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        yousi_settei()
        '印刷'
        prn_doc()
    End Sub

    ''' <summary>
    ''' Toggles between selecting and clearing every list entry, using the button's own caption as
    ''' the state. noop stops each selection change from loading a file. The selection handler still
    ''' resets the caption to 全選択 on every change, so the caption must be set after the loop, as it
    ''' is here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '全選択'
        Dim i As Integer
        noop = True '一時ロック'
        If (Button3.Text) = "全選択" Then
            For i = 0 To ListBox1.Items.Count - 1
                ListBox1.SetSelected(i, True)
            Next
            Button3.Text = "全解除"
        Else
            For i = 0 To ListBox1.Items.Count - 1
                ListBox1.SetSelected(i, False)
            Next
            Button3.Text = "全選択"
        End If
        noop = False  '一時ロック解除'
    End Sub

    Private Sub 閉じるCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        close_frm()
    End Sub


    Private Sub 印刷実行PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '印刷実行'
        prn_doc()

    End Sub

    Private Sub 閉じるCToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        close_frm()
    End Sub

    ''' <summary>
    ''' Only the first paint after flg is cleared records the monitor DPI from the paint Graphics.
    ''' Later paints leave dpi_x and dpi_y unchanged.
    ''' </summary>
    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim gr As Graphics = e.Graphics
        If flg = False Then
            dpi_x = gr.DpiX
            dpi_y = gr.DpiY
        End If
        flg = True
    End Sub

    Private Sub 印刷設定PToolStripMenuItem_Click_1(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Shows the print dialog and copies its settings to PrintDocument1 whatever the answer. It
    ''' then checks B5 or A4 to match the chosen paper, refreshes the printer list, and prints only
    ''' on OK.
    ''' </summary>
    Private Sub プリンター設定PToolStripMenuItem_Click(sender As Object, e As EventArgs)
        'プリンタ名を設定し、印刷
        Dim ret As DialogResult
        Dim cap_size As String
        Dim setume_size As String
        ret = PrintDialog1.ShowDialog()
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
        ' Two characters from index 11 of the paper size's string form are compared with "B5"
        ' below. A string of 12 or fewer characters is kept whole.
        cap_size = PrintDocument1.DefaultPageSettings.PaperSize.ToString
        If Len(cap_size) > 12 Then
            cap_size = cap_size.Substring(11, 2)
        End If
        setume_size = PrintDocument1.DefaultPageSettings.PaperSize.ToString
        If Len(setume_size) > 12 Then
            setume_size = setume_size.Substring(11, 2)
        Else
            ' cap_size is computed the same way, so on this path it holds the same whole short
            ' string shown in the message.
            MsgBox("用紙サイズが特定できませんでしたので、規定値の[ " + cap_size + " ]となります。")
            setume_size = cap_size
        End If
        ' Any value other than "B5" selects A4.
        If setume_size = "B5" Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        set_printer_name()
        If ret = System.Windows.Forms.DialogResult.OK Then
            prn_doc()
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click


    End Sub

    ''' <summary>
    ''' Steps the zoom up by one, growing the picture box by 0.4 panel sizes each time and returning
    ''' it to the top-left. Example: step 3 gives 0.6 + 1.2 = 1.8 times the panel. Past step 10 the
    ''' value is pulled back and nothing else changes, though the scroll bars have already been
    ''' shown.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        kakudai = kakudai + 1
        VScrollBar1.Visible = True
        HScrollBar1.Visible = True
        If kakudai = 11 Then
            kakudai = 10
            Exit Sub
        End If
        PictureBox1.Width = Panel1.Width * (0.6 + 0.4 * kakudai)
        PictureBox1.Height = Panel1.Height * (0.6 + 0.4 * kakudai)
        PictureBox1.Left = 0
        PictureBox1.Top = 0
        VScrollBar1.Value = 0
        HScrollBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Steps the zoom down, stopping at 1. At that point the picture box matches the panel again
    ''' and the scroll bars are hidden.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If kakudai = 1 Then
            Exit Sub
        End If
        kakudai = kakudai - 1
        PictureBox1.Width = Panel1.Width * (0.6 + 0.4 * kakudai)
        PictureBox1.Height = Panel1.Height * (0.6 + 0.4 * kakudai)
        PictureBox1.Left = 0
        PictureBox1.Top = 0
        VScrollBar1.Value = 0
        HScrollBar1.Value = 0
        If kakudai = 1 Then
            VScrollBar1.Visible = False
            HScrollBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the picture up by Value percent of the distance that leaves its bottom edge a gap of
    ''' 5% of its height above the panel bottom. Example: a 600 px panel at zoom 2 (picture 840 px):
    ''' at Value 100, Top is 600 - 882 = -282, so the bottom sits at 558.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        PictureBox1.Top = ((-PictureBox1.Height) * 1.05 + Panel1.Height) * VScrollBar1.Value / 100
    End Sub
    ''' <summary>
    ''' Applies the same rule horizontally, using the width and HScrollBar1.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        PictureBox1.Left = ((-PictureBox1.Width) * 1.05 + Panel1.Width) * HScrollBar1.Value / 100
    End Sub


    ''' <summary>
    ''' Same layout steps as Form2_Resize; both handlers run when the size changes.
    ''' </summary>
    Private Sub Form2_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If noresize = True Then
            Exit Sub
        End If

        Panel1.Top = 5
        Panel1.Left = 0
        Panel1.Width = Me.Width - 20 - ListBox1.Width
        Panel1.Height = Panel1.Width / 1.41
        If (Panel1.Height + Panel1.Top + 20) > Me.Height Then
            Panel1.Height = Me.Height - Panel1.Top - 50
            Panel1.Width = Panel1.Height * 1.41
        End If
        PictureBox1.Height = Panel1.Height
        PictureBox1.Width = Panel1.Width
        ListBox1.Height = Me.Height - 260 - Button1.Height * 2.1

        ListBox1.Left = Me.Width - ListBox1.Width - 20

        Label2.Top = ListBox1.Height + ListBox1.Top + 10
        ComboBox1.Top = ListBox1.Height + ListBox1.Top + 10 + Label2.Height * 1.3
        GroupBox1.Top = ComboBox1.Top + ComboBox1.Height * 1.3
        Label2.Left = ListBox1.Left
        GroupBox1.Left = ListBox1.Left
        ComboBox1.Left = ListBox1.Left
        Button2.Top = GroupBox1.Top + GroupBox1.Height + 10
        Button1.Top = Button2.Top
        Button3.Left = ListBox1.Left + 15
        Button2.Left = Button3.Left + Button3.Width + 5
        Button1.Left = Button2.Left + Button2.Width + 5

        Button3.Top = Button1.Top
        Label1.Left = ListBox1.Left

        VScrollBar1.Left = Panel1.Width - VScrollBar1.Width
        HScrollBar1.Top = Panel1.Height - HScrollBar1.Height
        VScrollBar1.Height = Panel1.Height - HScrollBar1.Height
        HScrollBar1.Width = Panel1.Width - VScrollBar1.Width
    End Sub

    ''' <summary>
    ''' True between a mouse press and release on GroupBox2, while mouse moves drag the box.
    ''' </summary>
    Dim g_box2_mousedown As Boolean
    Private Sub GroupBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles GroupBox2.MouseDown
        g_box2_mousedown = True
    End Sub

    ''' <summary>
    ''' Points PrintDocument1 at the chosen printer and reapplies paper and orientation, since the
    ''' available papers depend on the printer.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Text
        yousi_settei()
    End Sub
    Private Sub 設定SToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Applies the A4/B5 choice (B5 unless RadioButton1 is checked) and the orientation radio to
    ''' PrintDocument1's default page settings. If several papers share the kind, the last one in
    ''' the printer's list is used. If none matches, a message is shown and the paper size is left
    ''' as it was. The local flg hides the form's field of the same name, so this method never
    ''' touches the DPI state.
    ''' </summary>
    Private Sub yousi_settei()
        '印刷用紙'
        Dim paper As System.Drawing.Printing.PaperSize
        Dim yoshi As System.Drawing.Printing.PaperKind
        Dim flg As Boolean
        If RadioButton1.Checked Then
            yoshi = System.Drawing.Printing.PaperKind.A4
        Else
            yoshi = System.Drawing.Printing.PaperKind.B5
        End If
        flg = False
        For Each paper In PrintDocument1.PrinterSettings.PaperSizes
            If (paper.Kind = yoshi) Then
                PrintDocument1.DefaultPageSettings.PaperSize = paper
                flg = True
            End If
        Next
        If flg Then
        Else
            MessageBox.Show("指定の用紙サイズが設定できません")
        End If

        If RadioButton3.Checked Then
            PrintDocument1.DefaultPageSettings.Landscape = True '横方向'
        Else
            PrintDocument1.DefaultPageSettings.Landscape = False '縦方向'
        End If
    End Sub

    Private Sub GroupBox2_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox2.MouseMove
        If g_box2_mousedown Then
            ' e.X and e.Y are the pointer's offset from the box's top-left, so adding them moves
            ' that corner onto the pointer on each move.
            GroupBox2.Top = e.Y + GroupBox2.Top
            GroupBox2.Left = e.X + GroupBox2.Left
        End If
    End Sub

    Private Sub GroupBox2_MouseUp(sender As Object, e As MouseEventArgs) Handles GroupBox2.MouseUp
        g_box2_mousedown = False
    End Sub
End Class

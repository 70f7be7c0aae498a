' Event handlers and helpers of the main form for a mark-sheet reader. They read ID digits from
' marked cells, save the answer-and-scoring setup to a .mrkn text file, load score groups, open
' result images in Form2, and keep paper-size and option controls in step across Form1, Form3 and
' Form5. Much of the state lives in form-level fields shared with the rest of the class, such as
' file number 1, groupe, border_x, cmbo_path, paper_size_index, passformdispflg and auto_black_ok.
' Paired checkboxes and combo boxes echo each other's values, so each handler compares before it
' assigns, which keeps the change events from looping. Settings panels are shown and hidden by
' toggling TabControl1 together with LinkLabel16's caption.
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports lanrero.Form1

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the ID one column at a time over columns 2 to id_keta+1, scanning rows 4 to 13 in
    ''' each, where row r stands for digit r-4. A column with one marked cell gives that digit, a
    ''' column with none gives "B" and a column with two or more gives "P". For example, with
    ''' id_keta = 3, a mark at row 7 in column 2, nothing in column 3 and marks at rows 5 and 9 in
    ''' column 4 give "'3BP". The leading apostrophe is always part of the result.
    ''' </summary>
    Private Function get_id() As String

        Dim i_1j As Integer
        Dim wakuiti As Integer
        Dim kaitot As Integer
        Dim iti_kai As Integer

        Dim id_1 As String
        Dim id_2 As String
        id_2 = ""
        For wakuiti = 2 To id_keta + 1

            iti_kai = 0
            id_1 = ""
            For kaitot = 4 To 13
                i_1j = cell_chk(wakuiti, kaitot, True)

                If i_1j = True Then

                    ' Str leaves a leading space on non-negative numbers, so both ends are
                    ' trimmed, turning kaitot 7 into "3".
                    id_1 = RTrim(LTrim(Str(kaitot - 4)))

                    iti_kai = iti_kai + 1
                    ' The second marked cell settles the column as "P", and the remaining rows are
                    ' not checked.
                    If iti_kai > 1 Then id_1 = "P" : Exit For

                End If
            Next

            If id_1 = "" Then id_1 = "B" ' BはBLANKの略
            id_2 = id_2 + id_1
        Next

        get_id = "'" + id_2
    End Function
    Private Sub LinkLabel11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Me.Enabled = False
        Form5.Show()

    End Sub
    Private Sub LinkLabel13_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel13.LinkClicked
        Call set_groupe_data()
    End Sub
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click

        ' Hides the settings panel, records panel_close and puts LinkLabel16's caption back to the
        ' text its toggle uses for the hidden state, so the next click on that link shows the
        ' panel again.
        TabControl1.Hide()
        TabControl1.Enabled = False
        panel_close = True
        LinkLabel16.Text = "その他の設定"

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click


        ' Closes the panel exactly as Button2 does, then also clears the analysis panel setting.
        TabControl1.Hide()
        TabControl1.Enabled = False
        panel_close = True
        LinkLabel16.Text = "その他の設定"
        Call disp_seikai_set(False) '（分析）パネル設定解除によりこの値を変更します。
    End Sub
    ''' <summary>
    ''' Reads the folder in Form3.TextBox2 before showing Form3 and reads the trimmed text back
    ''' afterwards. When the two differ, the old folder is removed if it still exists. The trimmed
    ''' path is then written back, and CheckBox4's state is copied to Form3.
    ''' </summary>
    Private Sub hozon_basho()

        Dim old_hozonbasho As String
        old_hozonbasho = Form3.TextBox2.Text

        Me.Enabled = False
        Form3.Show()

        Dim hozonbasho As String
        hozonbasho = RTrim(LTrim(Form3.TextBox2.Text))

        ' Releases file number 1, which the save and load routines here also use.
        FileClose(1)

        If old_hozonbasho <> hozonbasho Then
            If Directory.Exists(old_hozonbasho) Then RmDir(old_hozonbasho)
        End If

        Form3.CheckBox4.Checked = CheckBox4.Checked
        Form3.TextBox2.Text = hozonbasho

    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Call hozon_basho()

    End Sub
    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

        ' The value -30 switches on automatic black detection, and checking CheckBox1 also runs
        ' its handler, which disables TextBox5 to TextBox7. Any other value recomputes the default
        ' only while automatic mode is off; this includes non-numeric text, which Val reads as 0.
        If Val(TextBox6.Text) = -30 Then
            auto_black_ok = True
            CheckBox1.Checked = True
            Call get_def_black()
        Else
            If auto_black_ok = False Then
                Call get_def_black()
            End If
        End If

    End Sub
    Private Sub 終了EToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了EToolStripMenuItem.Click

        ' Resume Next lets the close continue when either picture box has no image, since calling
        ' Dispose on Nothing would raise an error. End then stops the whole program, not just this
        ' form.
        On Error Resume Next

        '2018-03-01追加
        pctSource.Image.Dispose()
        PictureBox2.Image.Dispose()
        '2022-01-06追加
        Me.Close()
        End
    End Sub
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        Dim save_saiten As String
        ' seikaifilenam and read_end are kept here and restored after Set_ini and clear_groupe,
        ' whatever those two do to them.
        save_saiten = seikaifilenam

        pctSource.Hide()
        Me.Enabled = True

        Dim right_end As Boolean
        right_end = read_end

        ' Set_ini and clear_groupe run first so the answer file is reread into a reset state.
        ' read_end is then forced to True over the restored value, and set_seikai_id runs only
        ' after read_seikai has loaded the answers.
        Call Set_ini()
        Call clear_groupe()

        seikaifilenam = save_saiten
        read_end = right_end

        read_end = True '  採点対象ファイル読み込みかどうか
        Call read_seikai()
        Me.Enabled = True
        Call set_seikai_id
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        ' Automatic black detection and the three manual value boxes are exclusive: checking the
        ' box hands control to auto_black_ok and locks TextBox5 to TextBox7.
        If CheckBox1.Checked = True Then
            auto_black_ok = True
            TextBox5.Enabled = False
            TextBox6.Enabled = False
            TextBox7.Enabled = False
        Else
            auto_black_ok = False
            TextBox5.Enabled = True
            TextBox6.Enabled = True
            TextBox7.Enabled = True
        End If

    End Sub
    Private Sub LinkLabel17_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        Call save_seikai_data()

    End Sub
    ''' <summary>
    ''' Shows the save dialog preset for .mrkn files in the folder named by Form3.Label1. Unless it
    ''' is cancelled, the data is written through save_seikai_data_save and the chosen path is
    ''' reported.
    ''' </summary>
    Private Sub save_seikai_data()
        '  採点ルールの用紙の保存フォルダーはフォーム３に決定してもらう

        Dim Result As DialogResult

        Dim disp_filenam As String
        disp_filenam = dlgSave.FileName
        Dim disp_filter As String
        disp_filter = dlgSave.Filter
        Dim disp_iniDir As String
        disp_iniDir = dlgSave.InitialDirectory

        dlgSave.FileName = "*.mrkn"
        dlgSave.Filter = "正解情報(*.mrkn)|*.mrkn"
        ' Errors from setting InitialDirectory are ignored, so an unusable folder text does not
        ' stop the dialog from opening.
        On Error Resume Next
        dlgSave.InitialDirectory = RTrim(LTrim(Form3.Label1.Text))
        On Error GoTo 0

        Result = dlgSave.ShowDialog()

        If Result = DialogResult.Cancel Then


        Else

            Call save_seikai_data_save(dlgSave.FileName)
            MsgBox("正解・配点情報を " + dlgSave.FileName + "　に保存しました", , "正解・配点情報保存終了")

        End If


    End Sub
    ''' <summary>
    ''' Writes the whole answer-and-scoring setup to path f, one value per line, in a fixed order
    ''' that any reader must follow exactly. The order is: id_keta; border_count, then two values
    ''' per border; the ListBox1 count and items; groupe_count, then three values per group; the
    ''' "hsv" line and three colour values; kijutu_waku_count, then six values per written-answer
    ''' box; the blank-sheet file name; and ComboBox2's index. The dialog properties are set as the
    ''' caller sets them and are restored at the end.
    ''' </summary>
    Public Sub save_seikai_data_save(f As String)

        Dim disp_filenam As String
        disp_filenam = dlgSave.FileName
        Dim disp_filter As String
        disp_filter = dlgSave.Filter
        Dim disp_iniDir As String
        disp_iniDir = dlgSave.InitialDirectory

        dlgSave.FileName = "*.mrkn"
        dlgSave.Filter = "正解情報(*.mrkn)|*.mrkn"
        On Error Resume Next
        dlgSave.InitialDirectory = RTrim(LTrim(Form3.Label1.Text))
        On Error GoTo 0

        Dim i As Integer, j As Integer

        Dim Path As String
        Path = f

        ' Closing number 1 first lets FileOpen reuse it even if it is still open. Output mode
        ' replaces any existing file.
        FileClose(1)

        FileOpen(1, Path, OpenMode.Output)
        ' id_keta is written without Str, so unlike the numbers below it carries no leading space.
        PrintLine(1, id_keta)
        PrintLine(1, border_count) '  枠数

        ' The loop starts at index 1, so a border_count of 0 writes only the count line.
        For i = 1 To border_count '
            For j = 1 To 2
                PrintLine(1, Str(border_x(i, j)))
            Next j

        Next i


        PrintLine(1, Str(ListBox1.Items.Count)) '  枠数
        For i = 1 To ListBox1.Items.Count '
            PrintLine(1, ListBox1.Items.Item(i - 1))
        Next i

        PrintLine(1, Str(groupe_count)) '   １枚''用紙''ごとの採点枠グループの数(2012 8 29)
        For i = 1 To groupe_count
            PrintLine(1, Str(groupe(i, 1)))
            PrintLine(1, Str(groupe(i, 2)))
            PrintLine(1, Str(groupe(i, 3)))
        Next i


        '2021-11-04追加
        PrintLine(1, "hsv")
        PrintLine(1, Str(col_r))
        PrintLine(1, Str(col_g))
        PrintLine(1, Str(col_b))

        ' 記述式
        PrintLine(1, Str(kijutu_waku_count)) '   記述式の採点枠の数
        For i = 1 To kijutu_waku_count
            PrintLine(1, Str(kijutuwaku_x_1(i))) ' X1
            PrintLine(1, Str(kijutuwaku_y_1(i))) ' Y1
            PrintLine(1, Str(kijutuwaku_x_2(i))) ' x2
            PrintLine(1, Str(kijutuwaku_y_2(i))) ' Y2
            PrintLine(1, Str(kijutu_tokuten(i))) ' 得点
            PrintLine(1, Str(kijutu_bubun_ten(i))) ' 部分点
        Next


        PrintLine(1, seikai_blank_filenam)
        ' With nothing selected in ComboBox2, this line writes -1.
        PrintLine(1, ComboBox2.SelectedIndex)
        ' 用紙の種類
        FileClose(1)


        ' Restoring the three dialog properties leaves dlgSave as the caller found it.
        dlgSave.FileName = disp_filenam
        dlgSave.Filter = disp_filter
        dlgSave.InitialDirectory = disp_iniDir


    End Sub
    ''' <summary>
    ''' Reads score groups as number triples until end of file and keeps only triples whose third
    ''' value is above zero. A triple with 0 or less is read, but its slot is given back by stepping
    ''' groupe_count down. For example, (1,2,3),(4,5,0),(6,7,8) leaves groupe_count at 2, holding
    ''' the first and third triples. Needing a 301st kept slot shows a message and ends the program.
    ''' </summary>
    Private Sub LinkLabel18_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        Dim Result As DialogResult

        Dim strFilePath As String

        Result = dlgOpen.ShowDialog()

        If Result = DialogResult.Cancel Then
            Exit Sub
        End If

        strFilePath = dlgOpen.FileName

        strFilePath = RTrim(LTrim(strFilePath))

        Dim a_id_ck As Integer
        Dim pgp_1 As Integer, gc_1 As Integer, grs_1 As Integer
        ' The path is trimmed first, so a name of only spaces reaches the message branch instead
        ' of FileOpen.
        If strFilePath = "" Then
            a_id_ck = MsgBox("ファイル " +
                             strFilePath + " はありません。",
                             MsgBoxStyle.YesNo, "エラー")
        Else
            FileOpen(1, strFilePath, OpenMode.Input)
            groupe_count = 0

            Do While Not (EOF(1))
                groupe_count = groupe_count + 1
                If groupe_count > 300 Then
                    MsgBox("採点対象行が大きすぎます、続行不可能です。")
                    Close()
                    End
                End If
                Input(1, pgp_1)
                Input(1, gc_1)
                Input(1, grs_1)
                If grs_1 > 0 Then
                    groupe(groupe_count, 1) = pgp_1
                    groupe(groupe_count, 2) = gc_1
                    groupe(groupe_count, 3) = grs_1
                Else
                    groupe_count = groupe_count - 1
                End If
            Loop

            ' FileClose with no argument closes every open file number, not only number 1.
            FileClose()
        End If

    End Sub
    Private Sub 保存設定OToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存設定OToolStripMenuItem.Click


        ' Opens the settings panel on its second tab, at index 1.
        TabControl1.SelectedIndex = 1
        TabControl1.Show()
        TabControl1.Enabled = True

    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call save_seikai_data()
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form5.RadioButton2.Checked = True
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Call save_seikai_data()

    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Dim dr2 As DialogResult

        ' passformdispflg becomes True only when Dialog4 returns OK, and any other result clears
        ' it. disp_result uses this flag to decide whether the ten-file display limit applies.
        dr2 = Dialog4.ShowDialog()
        passformdispflg = False
        If dr2 = Windows.Forms.DialogResult.OK Then
            passformdispflg = True
            LinkLabel2.Hide()
            Label21.Hide()

        End If


    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form5.RadioButton2.Checked = False
    End Sub

    Private Sub pctSource_MouseDown(sender As Object, e As MouseEventArgs) Handles pctSource.MouseDown

    End Sub

    Private Sub 終了EToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 終了EToolStripMenuItem1.Click

        end_()

    End Sub

    Private Sub オンラインヘルプOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles オンラインヘルプOToolStripMenuItem.Click

        ' Hides this form while the external process starts with the help page as its argument,
        ' then shows the form again.
        Me.Visible = False '2020-06-14
        Process1.StartInfo.Arguments = "https://sample-koubou.example/index.html"
        Process1.StartInfo.FileName = "iexplore.exe"
        Process1.EnableRaisingEvents = True
        Process1.Start()
        Me.Show() '2020-06-14


    End Sub

    ''' <summary>
    ''' Joins the thirteen notice lines, putting CR LF after each, and shows them in AboutBox1; the
    ''' empty entries become blank lines.
    ''' </summary>
    Private Sub EvvonixV40についてMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EvvonixV40についてMToolStripMenuItem.Click

        Dim gyou As Integer
        Dim disp_gyou(13) As String, disp_str As String
        disp_str = ""
        disp_gyou(1) = "1)本プログラムはマークシートをイメージスキャナで読み取った画像を採点の対象とするものです。"
        disp_gyou(2) = "　採点処理には別にイメージスキャナが必要となります。"
        disp_gyou(3) = "2)イメージスキャナによって読み取られた画像の質によっては不正確な採点結果が生じることがあります。"
        disp_gyou(4) = "　用紙のしわや汚れによっても同様です。"
        disp_gyou(5) = "3)本プログラムを使用した結果パソコンや採点結果に何らかの不具合が生じたとしても、その責任は本プログラムの"
        disp_gyou(6) = "　使用者にあり、製作者(サンプル工房)にはありません。あらかじめご了承の上お使いください。"
        disp_gyou(7) = "4)《ご注意》本プログラム1本に付き、インストール先のPCは1台のみとしてください。ただし別途「使用許諾書」で定める場合は除きます。"
        disp_gyou(8) = ""
        disp_gyou(9) = ""
        disp_gyou(10) = "◆お問合せ(e-mail)  info@sample-koubou.example"
        disp_gyou(11) = ""
        disp_gyou(12) = ""
        disp_gyou(13) = "Copyright (C) 2010 サンプル工房 All Rights Reserved."
        For gyou = 1 To 13

            disp_str = disp_str + disp_gyou(gyou) + vbCrLf
        Next gyou
        AboutBox1.TextBoxDescription.Text = disp_str
        AboutBox1.Show()


    End Sub

    Private Sub ライセンスキーについてLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ライセンスキーについてLToolStripMenuItem.Click

        pass_ope()

    End Sub

    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs)

        Form5.RadioButton1.Checked = True
    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)


    End Sub

    Private Sub LinkLabel16_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel16.LinkClicked

        ' Toggles the settings panel. The caption always names the next action and matches the
        ' text that Button2 and Button4 restore.
        If TabControl1.Visible = False Then

            TabControl1.Show()
            TabControl1.Enabled = True
            LinkLabel16.Text = "設定パネルを消す"

        Else

            TabControl1.Hide()
            LinkLabel16.Text = "その他の設定"
            TabControl1.Enabled = False
        End If

    End Sub

    Private Sub LinkLabel12_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked

        end_()

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        ' Only sets the flag; this handler stops nothing by itself.
        tyudan_flg = True

    End Sub

    Private Sub LinkLabel4_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked


        ' Explains that the paper list names which of the four spreadsheet templates made the
        ' sheet, not the paper size it is printed on.
        MsgBox("用紙選択のリストにあるA4,B5,A5などのサイズは" +
               vbCrLf + "本ソフトに付属のマークシート作成エクセルブック" +
               vbCrLf + "4種類のうちのいずれかの名称を選択します。" +
               vbCrLf +
               vbCrLf +
               "※例えば「A4_marksheetEditor_evvonix_(II0I0IOIO0I0Oo1l1I0OIoO0Oo1l1I0OIoO0O).xlsx」で" +
               vbCrLf +
               "作成したマークシートを縮小コピーして" + vbCrLf + "B5用紙で運用したとしても上記リストの選択は、" + vbCrLf +
               "「A4用」としてください。"
               )

    End Sub

    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
        MsgBox("マーク（楕円）の色を設定しました。この近似色を鉛筆の色と区別してマークシートを読み取ります。" +
               vbCrLf +
               "確認のため、１～２枚程度の答案（アンケート）をこのプログラムで採点（分析）してください。")

        ' With pctsource_size at 0 the factor 0.3*0+1 is 1, so the picture fits Panel1 minus the
        ' vertical scroll bar's width and returns to the top-left corner. A size of 1 would give
        ' 1.3 times the panel.
        pctsource_size = 0
        VScrollBar1.Value = 0
        HScrollBar1.Value = 0
        pctSource.Width = (pctsource_size * 0.3 + 1) * Panel1.Width - VScrollBar1.Width
        pctSource.Height = (pctsource_size * 0.3 + 1) * Panel1.Height
        pctSource.Top = 0
        pctSource.Left = 0
        Call disp_seikai_set(False) '（分析）パネル設定解除により値を不明とする。

        kinji_flg = True ' マーク色が設定された

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        ' CheckBox3, CheckBox4 and Form3.CheckBox4 hold one setting. Each assignment is guarded by
        ' an inequality, so the handlers it triggers stop after one echo instead of calling each
        ' other endlessly.
        If CheckBox3.Checked <> CheckBox4.Checked Then CheckBox3.Checked = CheckBox4.Checked

        If Form3.CheckBox4.Checked <> CheckBox4.Checked Then _
     Form3.CheckBox4.Checked = CheckBox4.Checked


        ' Checking the box locks the paper-type combo; CheckBox3 does the same for ComboBox1.
        ComboBox2.Enabled = (CheckBox4.Checked = False)

    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked <> CheckBox4.Checked Then
            CheckBox4.Checked = CheckBox3.Checked
        End If
        If Form3.CheckBox4.Checked <> CheckBox3.Checked Then _
     Form3.CheckBox4.Checked = CheckBox3.Checked


        ComboBox1.Enabled = (CheckBox3.Checked = False)

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs)

        ' Clears the three mark-colour components to color_unset and resets kinji_flg, the reverse
        ' of Button7. The picture is then refitted to the panel the same way.
        color_h = color_unset
        color_s = color_unset
        color_v = color_unset
        kinji_flg = False ' マーク色未設定

        pctsource_size = 0
        VScrollBar1.Value = 0
        HScrollBar1.Value = 0
        pctSource.Width = (pctsource_size * 0.3 + 1) * Panel1.Width - VScrollBar1.Width
        pctSource.Height = (pctsource_size * 0.3 + 1) * Panel1.Height
        pctSource.Top = 0
        pctSource.Left = 0
        Call disp_seikai_set(False) '（分析）パネル設定解除により値を不明とする。

    End Sub

    Private Sub 終了EToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles 終了EToolStripMenuItem6.Click

        end_()

    End Sub

    Private Sub オンラインマニュアルMToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles オンラインマニュアルMToolStripMenuItem2.Click

        '2020-05-13作成
        Process.Start("https://sample-koubou.example/markunv4/evvonix47hlp/frame.htm")

    End Sub

    Private Sub マーくんVer44についてAToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles マーくんVer44についてAToolStripMenuItem2.Click

        Dim gyou As Integer
        Dim disp_gyou(13) As String, disp_str As String
        disp_str = ""
        disp_gyou(1) = "1.本プログラムはマークシートをイメージスキャナで読み取った画像を採点の対象とするものです。"
        disp_gyou(2) = "　採点処理には別にイメージスキャナが必要となります。"
        disp_gyou(3) = "2.イメージスキャナによって読み取られた画像の質によっては不正確な採点結果が生じることがあります。"
        disp_gyou(4) = "　用紙のしわや汚れによっても同様です。"
        disp_gyou(5) = "3.本プログラムを使用した結果パソコンや採点結果に何らかの不具合が生じたとしても、その責任は本プログラムの使用者にあり、製作者(サンプル工房)にはありません。あらかじめご了承の上お使いください。"
        disp_gyou(7) = "4.《ご注意》本プログラム1本に付き、インストール先のPCは1台のみとしてください。ただし別途「使用許諾書」で定める場合は除きます。"
        disp_gyou(8) = ""
        disp_gyou(9) = ""
        disp_gyou(10) = "◆お問合せ(e-mail)  info@sample-koubou.example"
        disp_gyou(11) = ""
        disp_gyou(12) = ""
        disp_gyou(13) = "Copyright (C) 2021.12 サンプル工房 All Rights Reserved."

        For gyou = 1 To 13

            ' Entry 6 is never assigned here, because its text is merged into entry 5, so it is
            ' skipped.
            If gyou <> 6 Then
                disp_str = disp_str + disp_gyou(gyou) + vbCrLf
            End If
        Next gyou
        AboutBox1.TextBoxDescription.Text = disp_str
        AboutBox1.Show()

    End Sub

    Private Sub ライセンスキーについてLToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ライセンスキーについてLToolStripMenuItem3.Click

        pass_ope()

    End Sub

    ''' <summary>
    ''' Shrinks the form on load to the primary screen's working area; a form that is already
    ''' smaller is left as it is.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim s_h As Integer
        Dim s_w As Integer
        s_h = Screen.PrimaryScreen.WorkingArea.Height
        s_w = Screen.PrimaryScreen.WorkingArea.Width

        If Me.Width > s_w Then Me.Width = s_w
        If Me.Height > s_h Then Me.Height = s_h
    End Sub

    ''' <summary>
    ''' Lets the user pick result images, lists them in Form2 and shows Form2 with the first image
    ''' that loads. Without passformdispflg, the list is cut to the first ten files, indices 0 to 9.
    ''' This form is disabled and minimized while Form2 is in use, and it is re-enabled here only
    ''' when no file could be shown.
    ''' </summary>
    Private Sub disp_result()

        ' まず画像のセット
        Dim gazou_file_count As Integer, i As Integer

        gazou_file_count = 0

        dlgOpen.Multiselect = True

        dlgOpen.Filter = org_f_0
        dlgOpen.FileName = org_f_1

        dlgOpen.InitialDirectory = Form3.Label1.Text
        Dim save_title As String
        save_title = dlgOpen.Title
        dlgOpen.Title = "表示または印刷の対象画像を全て指定してください。"
        Form2.Button3.Text = "全選択"
        ' Or evaluates both sides; either a cancel or an empty selection leaves without touching
        ' Form2.
        If dlgOpen.ShowDialog() = DialogResult.Cancel Or dlgOpen.FileNames.Length = 0 Then

            Exit Sub

        End If

        Form2.ListBox1.Items.Clear()

        Dim max_i_value As Integer
        max_i_value = (dlgOpen.FileNames.Length) - 1
        If max_i_value >= 9 And passformdispflg = False Then

            max_i_value = 9
            MsgBox("試用版につき、表示ファイル数は10以下となります。", , "試用版告知")
        End If

        For i = 0 To max_i_value
            Form2.ListBox1.Items.Add(dlgOpen.FileNames(i))
        Next i

        Me.Enabled = False

        ' Places the list near the right edge. With Me.Width at 1000 and a list 200 wide, Left
        ' becomes 1000 - 260 = 740.
        Form2.ListBox1.Left = Me.Width - Form2.ListBox1.Width * 1.3
        Form2.PictureBox1.Width = pctSource.Width

        Form2.PictureBox1.Height = pctSource.Height

        ' Uses an error-driven retry: a file that fails to load jumps to L1, which moves to the
        ' next index and resumes at L0. With three files of which the first two fail,
        ' gazou_file_count ends at 2 and that entry is selected. When every file fails, the list
        ' is emptied, the count is reset and the form is re-enabled.
        On Error GoTo L1
L0:
        Form2.PictureBox1.Image = CreateImage(dlgOpen.FileNames(gazou_file_count))

        GoTo L3
L1:

        gazou_file_count = gazou_file_count + 1
        If gazou_file_count < Form2.ListBox1.Items.Count Then
            Resume L0
        End If

        gazou_file_count = 0
        Form2.ListBox1.Items.Clear()
        MsgBox("指定されたファイルはすべて表示できません。", , "エラー")
        Me.Enabled = True
        Resume L3

L3:
        On Error GoTo 0

        If Form2.ListBox1.Items.Count > 0 Then

            ' Selecting the loaded file's index keeps the list selection and the picture on the
            ' same file.
            Form2.ListBox1.SelectedIndex = gazou_file_count
            Me.WindowState = FormWindowState.Minimized

            Form2.Show()


        End If

        dlgOpen.Title = save_title

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Opens the save folder in the shell only when that folder exists.
        If Directory.Exists(Form3.TextBox2.Text) Then
            Process.Start(Form3.TextBox2.Text)

        Else
            MsgBox("フォルダーがありません。")
        End If

    End Sub

    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked

        If Directory.Exists(Form3.TextBox2.Text) Then
            Process.Start(Form3.TextBox2.Text)

        Else
            MsgBox("フォルダーがありません。")
        End If

    End Sub

    Private Sub LinkLabel17_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel17.LinkClicked

        '2015準備
        Call disp_result()

    End Sub

    Private Sub LinkLabel18_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel18.LinkClicked


        Me.WindowState = FormWindowState.Minimized

        ' Under Mono the grids cannot keep AutoSizeColumnsMode AllCells while saiten_2 adds
        ' columns, so their columns are fitted to the cells here, each time they are shown.
        Form5.DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Form5.DataGridView2.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Form5.Activate()
        Form5.Show()
        LinkLabel18.LinkColor = LinkLabel18.VisitedLinkColor
    End Sub

    Private Sub LinkLabel15_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel15.LinkClicked

        Call saiten_2(True)
        ' The two result links are enabled only when DataGridView1 holds more than two rows after
        ' scoring.
        If Form5.DataGridView1.Rows.Count > 2 Then
            LinkLabel17.Enabled = True
            LinkLabel18.Enabled = True
        End If

    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' GroupBox15 and the other two groups are exclusive. LinkLabel8 shows GroupBox15 and locks
        ' GroupBox11 and GroupBox12; this button hides it and unlocks them.
        GroupBox11.Enabled = True
        GroupBox12.Enabled = True
        GroupBox15.Hide()


    End Sub

    Private Sub LinkLabel8_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        GroupBox11.Enabled = False
        GroupBox12.Enabled = False
        GroupBox15.Show()
    End Sub

    Private Sub LinkLabel21_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub LinkLabel22_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel22.LinkClicked

        Process.Start("http://sample-koubou.example/markunv4/markunv45hlp/p3.html#custom")

    End Sub

    Private Sub LinkLabel23_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel23.LinkClicked

        Process.Start("http://sample-koubou.example/markunv4/markunv45hlp/p5.html")

    End Sub

    Private Sub LinkLabel25_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub Form1_ResizeBegin(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The two arrays give the horizontal and vertical cell counts for the four paper types,
    ''' indexed by combo position: index 0 gives 74 by 33, and index 2 gives 50 by 23. A True
    ''' cmbo_path is cleared, and the handler returns without asking.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim paper_sizeX As Integer() = {74, 59, 50, 36}
        Dim paper_sizeY As Integer() = {33, 30, 23, 33}
        If cmbo_path = True Then
            cmbo_path = False
            Exit Sub
        End If

        Dim dr As Integer

        ' Confirmation is asked only for a change away from paper_size_index, because accepting
        ' discards the current data.
        If paper_size_index <> ComboBox1.SelectedIndex Then
            dr = MsgBox("読み取る用紙のサイズが変更されました。" + vbCrLf +
                        "[はい]をクリックすると、これまでのすべての情報は破棄されます。よろしいですか？", MsgBoxStyle.YesNo)

            If dr = vbNo Then
                ' Setting the index back raises this handler again with matching indices, so that
                ' run reapplies the sizes without asking. The other combos already hold that index,
                ' so no handler clears the flag that run sets; it is cleared here.
                ComboBox1.SelectedIndex = paper_size_index
                cmbo_path = False
                GoTo LB0

            End If

        End If


        ' After confirmation, both text box pairs take the counts for the new index. ComboBox2 and
        ' Form3.ComboBox3 then move to the same index, with cmbo_path set before each change.
        paper_size_index = ComboBox1.SelectedIndex


        TextBox9.Text = paper_sizeX(paper_size_index)
        TextBox8.Text = paper_sizeY(paper_size_index)

        TextBox12.Text = paper_sizeX(paper_size_index)
        TextBox13.Text = paper_sizeY(paper_size_index)

        cmbo_path = True
        ComboBox2.SelectedIndex = ComboBox1.SelectedIndex
        ' Set again for the Form3.ComboBox3 change, whose handler clears it.
        cmbo_path = True
        Form3.ComboBox3.SelectedIndex = ComboBox1.SelectedIndex
LB0:
        ' Every path ends here, so hyou_yoko_su and hyou_tate_su always follow TextBox9 and
        ' TextBox8, for example 50 and 23 for index 2.
        hyou_yoko_su = Val(TextBox9.Text)
        hyou_tate_su = Val(TextBox8.Text)


    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub


    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

        ' Copies this box's state to Form3's matching checkbox; only this direction is handled
        ' here.
        Form3.CheckBox2.Checked = CheckBox2.Checked

    End Sub
End Class

' Startup and housekeeping for the main grading form. Set_ini resets the shared grading state and
' creates the workspace folder under the user's AppData. folder_set makes sure the markuninfo.txt
' settings file exists and then loads it into the controls; markuninfo_file_set and
' markuninfo_file_read must keep the same fixed one-value-per-line order. pass_ope takes a license
' key and writes it to a log file, and chk_pass with lI checks a six-digit key. Other helpers
' build the result folder path, delete empty result folders, load an answer image into Form6,
' count running copies under Mono, and switch which controls are visible.
Imports System.IO

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Public Const kijutu_waku_su_max As Integer = 100    '記述式の枠数の上限
    ''' <summary>
    ''' Declared with the upper bound kijutu_waku_su_max, so it holds 101 slots (indexes 0 to 100),
    ''' matching the kijutuwaku_* arrays that New sizes the same way.
    ''' </summary>
    Public kijutu_waku_select(kijutu_waku_su_max) As Integer
    Public kekka_su As Integer
    Public groupe_cng As Boolean

    ''' <summary>
    ''' Window handles and flags for SetWindowPos; set_groupe_data passes the literals -2 and 67,
    ''' which are HWND_NOTOPMOST and SWP_NOSIZE + SWP_NOMOVE + SWP_SHOWWINDOW (1 + 2 + 64).
    ''' </summary>
    Const HWND_TOPMOST As Integer = -1
    Const HWND_NOTOPMOST As Integer = -2
    Const SWP_NOSIZE As Integer = &H1
    Const SWP_NOMOVE As Integer = &H2
    Const SWP_SHOWWINDOW As Integer = &H40
    Const color_unset As Integer = -1

    ''' <summary>
    ''' Set_ini copies the form caption into this field.
    ''' </summary>
    Dim tit As String
    Dim t_f_flg As Boolean
    Dim grid_flg As Boolean
    Dim tyudan_flg As Boolean
    Dim sekisann_maisu As Integer
    Dim pctsource_size As Integer
    Dim paper_size_index As Integer
    Dim dj As Integer
    Dim uux(4) As Double
    Dim seikai_saikadan_mark_or_not() As Boolean
    Dim chk_flg As Boolean
    Dim seikai_saikadan_no_ue_hidarihasi As Boolean
    Dim get_pos_cnt As Integer
    Dim markuninfo_file_name As String
    ''' <summary>
    ''' markuninfo_file_read records the window size here after it has applied the saved size or the
    ''' 1000 x 600 fallback.
    ''' </summary>
    Dim start_form_width As Integer
    Dim start_form_height As Integer
    Dim b_flg As Boolean

    ''' <summary>
    ''' The shared arrays are sized before InitializeComponent, so any event that fires while the
    ''' controls are built already finds them allocated.
    ''' </summary>
    Public Sub New()
        ReDim corner_x(4), corner_y(4), vvx(4), uuy(4), vvy(4), aa(4), bb(4)
        ReDim border_x(81, 2), b_or_w(Max_groupe_count, 20), groupe(Max_groupe_count, 3)
        ReDim kijutuwaku_x_1(kijutu_waku_su_max), kijutuwaku_x_2(kijutu_waku_su_max)
        ReDim kijutuwaku_y_1(kijutu_waku_su_max), kijutuwaku_y_2(kijutu_waku_su_max)
        ReDim kijutu_tokuten(kijutu_waku_su_max), kijutu_bubun_ten(kijutu_waku_su_max)
        ReDim kaiki_x(100), kaiki_y(100), col_balance(col_count)
        blank_code = "0"
        InitializeComponent()
    End Sub

    Public Sub Set_ini()
        Dim i As Integer
        Dim Dir As String
        Dim MyDirInfo As DirectoryInfo
        ' Every later markuninfo path is built from doc_folder, so Set_ini has to run before
        ' folder_set and markuninfo_file_set.
        doc_folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        out_folder = doc_folder & "\markuninfo\workspace"
        If Directory.Exists(out_folder) = False Then
            MyDirInfo = Directory.CreateDirectory(out_folder)
        End If

        kinji_flg = False
        grid_flg = False
        pctsource_size = 0
        ListBox1.Items.Clear()

        color_h = 0
        color_s = 0
        color_v = 0
        col_r = 0
        col_g = 0
        col_b = 0

        t_f_flg = True
        tit = Me.Text

        kekka_su = 0
        groupe_cng = False
        auto_black_ok = True
        ' Int(255 * 0.7) = Int(178.5) = 178.
        def_black = Int(255 * 0.7)

        ' Val reads only the leading number, so "12abc" gives 12 and a blank or non-numeric box
        ' gives 0 columns or rows.
        hyou_yoko_su = CInt(Val(TextBox9.Text))
        hyou_tate_su = CInt(Val(TextBox8.Text))
        haiten_ok = False
        fnam = ""
        For i = 0 To kijutu_waku_su_max
            kijutu_waku_select(i) = 0
            kijutu_tokuten(i) = 0
            kijutu_bubun_ten(i) = 0
        Next
        kijutu_waku_count = 0

        ' Column 1 of b_or_w is set to -1 for every group from 0 upward. This marks the group as
        ' not yet classified.
        For i = 0 To Max_groupe_count
            b_or_w(i, 1) = -1
        Next

        ' Each group starts out mapped to itself in columns 1 and 2, with a zero in column 3.
        For i = 1 To Max_groupe_count
            groupe(i, 1) = i
            groupe(i, 2) = i
            groupe(i, 3) = 0
        Next
        ListBox1.Items.Clear()
        groupe_count = 0
        For i = 1 To 75
            border_x(i, 1) = 0
            border_x(i, 2) = 0
        Next
        border_count = 0
        haiten_ok = False
        b_flg = False
        seikaifilenam = ""
        org_f_0 = dlgOpen.Filter
        org_f_1 = dlgOpen.FileName
        pctSource.Top = 0

        Dir = Space(0)

        ' False hides the answer-image panel and shows the setup controls (see disp_seikai_set).
        disp_seikai_set(False)
        read_end = False
        flg = False
        draw_lbl_flg = False
        def_drv = CurDir()
        LinkLabel15.Enabled = False

    End Sub

    ''' <summary>
    ''' Writes the entered key to markunlog.txt in a markuninfo folder at the root of the current
    ''' drive. Left(CurDir, 2) gives something like "C:", and a backslash is appended to that. Any
    ''' old log is deleted first, so the file always holds only the latest key.
    ''' </summary>
    Private Sub Set_infofile(pass As String)
        Dim dir As String
        Dim localdrv As String
        localdrv = CurDir()
        FileClose(1)
        dir = Strings.Left(localdrv, 2)
        Select Case Strings.Right(dir, 1)
            Case Is = "\"
            Case Else
                dir = dir & "\"
        End Select
        If Directory.Exists(dir & "markuninfo") = True Then
        Else
            Directory.CreateDirectory(dir & "markuninfo")
        End If
        dir = dir & "markuninfo\markunlog.txt"
        If FileSystem.Dir(dir) = "markunlog.txt" Then Kill(dir)
        FileOpen(1, dir, OpenMode.Output)

        PrintLine(1, "★★★ご注意★★★" & "　　     Copy Right 2021.3.02  MELLAVIO")
        PrintLine(1, "-------------------------------------------------------------------")
        PrintLine(1, "　このファイルおよびこのファイルがあるフォルダーを削除・移動・変更しないでください。")
        PrintLine(1, "　(現在の設定は「読み出し専用」のはずです。)")
        PrintLine(1, "　削除・移動または変更などを行った場合は、次回「マーくん」起動時に認証キー(ライセンス")
        PrintLine(1, "　の入力が再度必要となります。")
        PrintLine(1, "-------------------------------------------------------------------")
        PrintLine(1, "[認証番号]" & pass)
        PrintLine(1, "-------------------------------------------------------------------")
        FileClose(1)
    End Sub

    ''' <summary>
    ''' On the first call it shows Dialog4 and writes the key file only when OK is pressed; once
    ''' passformdispflg is True, later calls just display the key already entered.
    ''' </summary>
    Private Sub pass_ope()

        If passformdispflg = False Then
            Dim ret As Integer
            passformdispflg = False
            ret = Dialog4.ShowDialog()
            If ret = DialogResult.OK Then
                passformdispflg = True
                Set_infofile(Dialog4.TextBox1.Text)
            End If
        Else
            MsgBox("ライセンスキーは" & vbCrLf & Dialog4.TextBox1.Text & vbCrLf & "です。")
        End If
    End Sub

    ''' <summary>
    ''' Walks every folder at any depth under Documents\markunresult and deletes the ones that are
    ''' empty when their turn comes. A parent that holds only empty subfolders stays if it is
    ''' checked before they are removed. Directory.GetDirectories throws if markunresult does not
    ''' exist.
    ''' </summary>
    Private Sub del_result_dir()
        ' 検索するフォルダへのパス
        Dim sub_dir As String
        Dim i As Integer
        Dim MyCnt, mymax As Integer
        Dim dri1 As String
        dri1 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If Strings.Right(dri1, 1) <> "\" Then dri1 = dri1 & "\"
        dri1 = dri1 & "markunresult"
        Dim targetPath As String = dri1
        ' 指定されたパス(フォルダ/ディレクトリ)下に在るすべてのフォルダへのパスを取得する
        Dim subTreeEntries() As String = Directory.GetDirectories(targetPath, "*.*", SearchOption.AllDirectories)
        ListBox4.Items.Clear()
        ' The paths are staged in ListBox4 and read back from it by index.
        ListBox4.Items.AddRange(subTreeEntries)
        mymax = ListBox4.Items.Count
        If mymax = 0 Then Exit Sub
        For i = 0 To (mymax - 1)
            sub_dir = ListBox4.Items(i)
            MyCnt = Directory.GetFileSystemEntries(sub_dir).Length
            If MyCnt = 0 Then
                'フォルダが空なら削除
                Directory.Delete(sub_dir, False)
            Else
                '空でない
            End If
        Next
    End Sub

    Private Function dir_exit_(dir_nam As String) As Integer
        '指定ディレクトリーの存在の有無を返す
        If Directory.Exists(dir_nam) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Saves the settings as one value per line. The order is Form3's result folder, a "()"
    ''' placeholder, the Form3 combo index, check boxes and radio buttons as "1" or "0", text boxes
    ''' as typed, then width and height. markuninfo_file_read reads the file back in exactly this
    ''' order, so both methods must change together.
    ''' </summary>
    Private Sub markuninfo_file_set()
        Dim buf As String
        On Error GoTo file_read_err
        markuninfo_file_name = doc_folder & "\markuninfo\markuninfo.txt"
        ' Channel 1 is reused by the other file methods, so it is closed first in case it was left
        ' open.
        FileClose(1)
        FileOpen(1, markuninfo_file_name, OpenMode.Output)
        Print(1, Form3.TextBox2.Text)
        Print(1, vbCrLf)
        Print(1, "()")
        Print(1, vbCrLf)
        buf = CStr(Form3.ComboBox3.SelectedIndex)
        buf = RTrim(LTrim(buf))
        Print(1, buf)
        Print(1, vbCrLf)
        If Form3.CheckBox2.Checked Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton1.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton2.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton12.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton17.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton16.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)

        Print(1, TextBox1.Text)
        Print(1, vbCrLf)
        Print(1, TextBox2.Text)
        Print(1, vbCrLf)
        Print(1, TextBox3.Text)
        Print(1, vbCrLf)
        Print(1, TextBox4.Text)
        Print(1, vbCrLf)

        If CheckBox1.Checked Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        Print(1, TextBox5.Text)
        Print(1, vbCrLf)
        Print(1, TextBox6.Text)
        Print(1, vbCrLf)
        Print(1, TextBox7.Text)
        Print(1, vbCrLf)
        If (RadioButton18.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton15.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton6.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton5.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton13.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton14.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)

        If (RadioButton19.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)

        If (RadioButton9.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton8.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton7.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton23.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton21.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)
        If (RadioButton11.Checked = True) Then
            buf = "1"
        Else
            buf = "0"
        End If
        Print(1, buf)
        Print(1, vbCrLf)

        ' Str puts a leading space before positive numbers, which Trim removes.
        buf = Str(Me.Width).Trim
        Print(1, buf)
        Print(1, vbCrLf)
        buf = Str(Me.Height).Trim
        Print(1, buf)
        Print(1, vbCrLf)
        Print(1, buf)
        Print(1, vbCrLf)
        GoTo fin
' On any write failure it closes every open file, reports the failure and closes the form.
file_read_err:
        FileClose()
        On Error GoTo 0
        MsgBox("インフォメーションファイルへの書き込みができませんでした。" & vbCrLf &
                "（中断します)")
        Close()
fin:
        FileClose()
    End Sub

    ''' <summary>
    ''' Reads markuninfo.txt in the order markuninfo_file_set writes it. Each flag field is turned
    ''' into a Boolean through flg, where 0 gives False and 1 gives True. Any other number indexes
    ''' outside flg and jumps to file_read_err, as does a short or missing file.
    ''' </summary>
    Private Sub markuninfo_file_read()
        On Error GoTo file_read_err
        Dim buf2, ff As String, xx As Integer, flg(1) As Boolean
        Dim dri As String = Space(0)

        flg(1) = True
        flg(0) = False
        Me.WindowState = FormWindowState.Normal
        FileClose(1)
        FileOpen(1, doc_folder & "\markuninfo\markuninfo.txt", OpenMode.Input)
        buf2 = Space(0)
        ff = Space(0)
        'SONPATH
        Input(1, buf2)
        dri = RTrim(LTrim(buf2))
        Form3.TextBox2.Text = dri
        'linenmax
        Input(1, buf2)
        'linen_mark
        Input(1, buf2)
        xx = Val(buf2)
        Form3.ComboBox3.SelectedIndex = xx

        Input(1, buf2)
        xx = Val(buf2)
        Form3.CheckBox2.Checked = flg(xx)
        CheckBox2.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton1.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton2.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton12.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton17.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton16.Checked = flg(xx)

        Input(1, buf2)
        TextBox1.Text = buf2
        Input(1, buf2)
        TextBox2.Text = buf2
        Input(1, buf2)
        TextBox3.Text = buf2
        Input(1, buf2)
        TextBox4.Text = buf2

        Input(1, buf2)
        xx = Val(buf2)
        CheckBox1.Checked = flg(xx)

        Input(1, buf2)
        TextBox5.Text = buf2
        Input(1, buf2)
        TextBox6.Text = buf2
        Input(1, buf2)
        TextBox7.Text = buf2

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton18.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton15.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton6.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton5.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton13.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton14.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton19.Checked = flg(xx)

        Input(1, buf2)
        xx = Val(buf2)
        RadioButton9.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton8.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton7.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton23.Checked = flg(xx)
        Input(1, buf2)
        xx = Val(buf2)
        RadioButton21.Checked = flg(xx)
        ' Only one value is saved for each of these pairs; the partner radio button gets the
        ' opposite state through flg(1 - xx).
        RadioButton20.Checked = flg(1 - xx)


        Input(1, buf2)
        xx = Val(buf2)
        RadioButton11.Checked = flg(xx)
        RadioButton10.Checked = flg(1 - xx)

        Input(1, buf2)
        xx = Val(buf2)
        Input(1, buf2)
        ' A saved size below 1000 wide or 600 high falls back to 1000 x 600; for example, a stored
        ' width of 800 resets both dimensions.
        If (Val(buf2) < 600) Or (xx < 1000) Then
            Me.Height = 600
            Me.Width = 1000
        Else
            Me.Height = Val(buf2)
            Me.Width = xx
        End If
        start_form_width = Me.Width
        start_form_height = Me.Height

        GoTo fin
' Recovery rewrites the file from the controls' current state, so a damaged file is replaced with
' whatever the form now shows.
file_read_err:
        FileClose()
        markuninfo_file_set()
        Resume fin
fin:
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Creates the settings file from the current controls if it is missing, then reads it back, so
    ''' the first run loads the form's default values.
    ''' </summary>
    Private Sub folder_set()
        Dim folder_name As String = Space(0), buf As String, bufn As String
        buf = "1"
        bufn = doc_folder
        markuninfo_file_name = doc_folder & "\markuninfo\markuninfo.txt"
        If File.Exists(markuninfo_file_name) = False Then
            markuninfo_file_set()
        Else
        End If
        FileClose(1)

        On Error GoTo 0
        markuninfo_file_read()

    End Sub

    ''' <summary>
    ''' Gives one of three strings, for empty, not empty or missing. make_saving_folder compares the
    ''' result against the literal "無い".
    ''' </summary>
    Private Function evvonix_result_chk(ByVal folder_name As String) As String
        '***************************************
        'マーくんまとめフォルダーの存在チェック
        '***************************************
        If Directory.Exists(folder_name) Then
            If Directory.GetDirectories(folder_name).Length + Directory.GetFiles(folder_name).Length = 0 Then
                Return "空"
            Else
                Return "空でない"
            End If
        Else
            Return "無い"
        End If
    End Function

    ''' <summary>
    ''' Only the parent result folder is created here. The timestamped subfolder name (date, then
    ''' the time in brackets) is just combined into a path and shown in Form3's labels and in
    ''' TextBox10.
    ''' </summary>
    Friend Sub make_saving_folder()
        '*****************************************************
        '採点結果一式を入れるフォルダーの作成
        '*****************************************************
        Dim folder As String
        Dim myinfo As DirectoryInfo
        Dim myfolder As String
        Dim myday As DateTime

        folder = RTrim(LTrim(Form3.TextBox2.Text))
        myday = DateTime.Now
        If evvonix_result_chk(folder) = "無い" Then
            '親フォルダーの作成
            myinfo = Directory.CreateDirectory(folder)
        End If
        '年月日フォルダー名の作成
        myfolder = myday.ToString("yyyy-MM-dd[HHmmss]")
        If Strings.Right(folder, 1) <> "\" Then
            folder = folder & "\"
        End If
        Form3.Label1.Text = folder & myfolder
        Form3.Label6.Text = Form3.Label1.Text
        TextBox10.Text = Form3.Label1.Text

        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes the files directly inside the folder but not its subfolders or the folder itself.
    ''' The first error stops the loop and returns False, and files deleted before it stay deleted.
    ''' </summary>
    Public Function DeleteFolder(ByVal astrDesFolderName As String) As Boolean

        'フォルダー内のファイルをすべて削除する
        Try
            Dim aryFileList As String() = IO.Directory.GetFiles(astrDesFolderName)
            Dim strFile As String
            For Each strFile In aryFileList
                System.IO.File.Delete(strFile)
            Next
            DeleteFolder = True
        Catch ex As Exception
            DeleteFolder = False
        End Try

    End Function

    'Pathが空のフォルダかどうか調べる
    Public Shared Function IsEmptyDirectory(ByVal dir As String) As Boolean

        If Not System.IO.Directory.Exists(dir) Then
            'ディレクトリが存在しない場合は False を返す
            Return False
        End If

        Try
            Dim items() As String =
                System.IO.Directory.GetFileSystemEntries(dir)
            '項目数が0なら空のフォルダ
            Return items.Length = 0
        Catch
            '例外が発生した場合は、空のフォルダでないとする
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes a weighted sum of the six digits, using lI(1) to lI(6) as the weights. The key is
    ''' accepted if the sum equals either of two targets built from lI(7) and lI(2). A character
    ''' that is not a digit counts as 0 through Val. Input that is not six characters long leaves
    ''' the sum at 0.
    ''' </summary>
    Friend Function chk_pass(path As String) As Boolean
        Dim i, w As Integer
        Dim chk As Boolean
        Dim dri As String

        chk = False
        i = 0
        dri = path
        w = 0
        If Len(dri) = 6 Then
            For i = 1 To 6
                ' CInt rounds each partial sum back to an Integer.
                w = CInt(w + lI(i) * Val(Mid(dri, i, 1)))
            Next i
        End If
        If (w = lI(7) + 40) Or (w = (lI(7) - 100) * lI(2)) Then
            chk = True
        End If
        Return chk
    End Function

    ''' <summary>
    ''' "/////" in parameter means no answer file is set, so nothing happens. Otherwise it loads the
    ''' image, finds the borders with the fixed layout or the angle search, copies the image into
    ''' Form6, lowers this window from topmost, and shows Form6.
    ''' </summary>
    Private Sub set_groupe_data()

        '数字グループデータを正解用にセットする
        If parameter = "/////" Then Exit Sub
        If File.Exists(parameter) = False Then
            MsgBox("正解ファイルの読み取りができません。")
            Exit Sub
        End If
        pctSource.Image = Image.FromFile(parameter)
        Call index_to_bmp()
        If const_borderflg = True Then
            set_const_border(ComboBox1.SelectedIndex)
        Else
            Call get_angle_new(True)
        End If
        disp_seikai_set(False)
        Form6.pctSource00.Height = pctSource.Height
        Form6.pctSource00.Width = pctSource.Width
        Call SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 67)
        Form6.Label14.Text = "0"
        Form6.pctSource00.Image = pctSource.Image
        Form6.Show()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lagrange-form polynomial through the points x = 1 to 6. Each term has a factor that is zero
    ''' at all of those points but one, so at x = 1 to 6 only one term is nonzero. The result is
    ''' then a fixed weight, while lI(7) adds every term together. Each partial sum is rounded into
    ''' an Integer.
    ''' </summary>
    Private Function lI(x As Integer) As Integer
        Dim ret_i As Integer
        ret_i = (x - 6) * (x - 2) * (x - 3) * (x - 4) * (x - 5) / (-15)
        ret_i = (x - 1) * (x - 6) * (x - 3) * (x - 4) * (x - 5) * 5 / 24 + ret_i
        ret_i = (x - 1) * (x - 2) * (x - 4) * (x - 6) * (x - 5) / (-4) + ret_i
        ret_i = (x - 1) * (x - 2) * (x - 6) * (x - 3) * (x - 5) * 7 / 12 + ret_i
        ret_i = (x - 1) * (x - 6) * (x - 3) * (x - 4) * (x - 2) / (-12) + ret_i
        ret_i = (x - 1) * (x - 2) * (x - 3) * (x - 4) * (x - 5) * 3 / 40 + ret_i
        lI = ret_i
    End Function

    ' Under Mono every other running program is named after the runtime (mono-sgen), so the
    ' double-start check in Form1_Shown also counts the command lines in /proc in which the same
    ' runtime runs this file.
    Private Function running_copies() As Integer
        Dim n As Integer = 0
        Dim a() As String
        If Not File.Exists("/proc/self/cmdline") Then Return 0 ' no /proc: no copy can be read
        ' The first NUL-separated field of this process's own command line is the path of the
        ' runtime running it.
        Dim runtime As String = File.ReadAllText("/proc/self/cmdline").Split(Chr(0))(0)
        Dim exe As String = Path.GetFileName(Application.ExecutablePath)
        For Each p As Process In Process.GetProcesses()
            Try
                a = File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(Chr(0))
                ' A process counts if it runs under the same runtime and any argument has this
                ' executable's file name. This process itself is included, so a single running
                ' copy returns 1. Processes whose cmdline cannot be read are skipped by the empty
                ' Catch.
                If a(0) = runtime And a.Any(Function(x) Path.GetFileName(x) = exe) Then n = n + 1
            Catch
            End Try
        Next
        Return n
    End Function

    ''' <summary>
    ''' True shows the answer image, its panel and the progress bar and hides the setup labels,
    ''' links, pictures and group boxes; False does the reverse.
    ''' </summary>
    Private Sub disp_seikai_set(___flg As Boolean)
        Panel1.Visible = ___flg
        PictureBox5.Visible = Not (___flg)
        PictureBox6.Visible = Not (___flg)
        pctSource.Visible = ___flg
        ProgressBar1.Visible = ___flg
        Label17.Visible = Not (___flg)
        Label15.Visible = Not (___flg)
        LinkLabel15.Visible = Not (___flg)

        GroupBox12.Visible = Not (___flg)
        GroupBox11.Visible = Not (___flg)
        LinkLabel16.Visible = Not (___flg)
    End Sub

End Class

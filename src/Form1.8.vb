' Startup for the main form, run once it is first shown. Form1_Shown exits when another copy is
' running. It then prepares the markuninfo folders under AppData and the current drive, empties
' the workspace folder, resets shared flags and reads the eighth line of markunlog.txt to decide
' whether Dialog4 asks for or just displays a license key. passformdispflg carries that result
' into the visibility of Label21 and LinkLabel2. Finally it checks the save path held in Form3
' and, depending on Form3.CheckBox2, shows Form3 while this form is disabled.
Imports System.IO

Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox 'メモ貼り付け先
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox    'ソースコードを貼り付けるフラッグのチェックボックス
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button

    ''' <summary>
    ''' Set True at startup.
    ''' </summary>
    Private pctsource_visible As Boolean    'image comboの表示のバージョン毎の切り換えはこの変数でコントロール
    Public cmbo_path As Boolean
    Public cmbo_path2 As Boolean

    Dim panel_close As Boolean

    Dim all_count As Integer
    Dim passformdispflg As Boolean
    ''' <summary>
    ''' Drive part of the current directory, e.g. "D:\apps\x" gives "D:"; used as the root for
    ''' markuninfo\markunlog.txt.
    ''' </summary>
    Dim def_drv As String

    '作業用保存先ディレクトリのデータグリッドビューの項目名引き数渡し用
    Private flg As Boolean

    ''' <summary>
    ''' Drive of the parent folder of the path in Form3.Label1.Text; left unchanged if that path
    ''' cannot be parsed.
    ''' </summary>
    Public inst_drv As String

    Dim prg_data_folder As String

    Dim markuninfopathcreate As Boolean
    Dim doc_folder As String
    Dim naming_pass As Boolean

    ''' <summary>
    ''' Copied into Form5.Label2.Text at startup.
    ''' </summary>
    Dim II0OIoO0Oo1l1I0OIo As String

    ''' <summary>
    ''' True from the middle of Form1_Shown until its last line, so handlers can tell that startup
    ''' is in progress.
    ''' </summary>
    Public st_flg As Boolean

    Dim out_folder As String    'ワークスペースフォルダー
    Dim xyxyxyxy As String
    ''' <summary>
    ''' Appended to the window title and also accepted as a match for the stored six-character key.
    ''' </summary>
    Dim yzyzyzyzy As String

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim drv_char(90) As String
        Dim drv_char_buff(10) As String

        Dim strbuf As String = ""

        Dim buf As String = ""
        Dim s As String
        Dim dd As String
        Dim oresult As DialogResult
        Dim ii As Integer
        Dim lic_date As Integer
        Dim ef As String
        Dim st As StreamReader

        If Me.WindowState = FormWindowState.Normal Then
            Me.Top = 20
            Me.Left = 10
        End If

        Dialog4.Label5.Text = xyxyxyxy
        Me.Text = Me.Text & yzyzyzyzy

        doc_folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' UBound of the process array is 1 or more when two processes share this name, so either
        ' test ends the program at once.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Or running_copies() > 1 Then
            MsgBox("このプログラムの二重起動はできません。", MsgBoxStyle.OkOnly, "Evvonix Ver4.7 二重起動")
            End
        End If

        cmbo_path = False
        cmbo_path2 = False

        pctsource_visible = True

        naming_pass = False
        ComboBox2.SelectedIndex = 0
        ComboBox1.SelectedIndex = 0
        RadioButton12.Checked = True
        RadioButton17.Checked = True
        With TextBox10
            .TextAlign = HorizontalAlignment.Right
        End With

        If Not Directory.Exists(doc_folder & "\markuninfo") Then
            Directory.CreateDirectory(doc_folder & "\markuninfo")
        End If

        If Not File.Exists(doc_folder & "\markuninfo\" & "markuninfo.txt") Then
            markuninfo_file_set()
        End If

        ' Workspace is always emptied at startup when it holds any entry.
        out_folder = doc_folder & "\markuninfo\" & "workspace"
        If Not Directory.Exists(out_folder) Then
            Dim di2 As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(out_folder)
        End If

        If Directory.EnumerateFileSystemEntries(out_folder).Any Then
            If DeleteFolder(out_folder) = False Then
            End If
        End If

        ' A current directory shorter than two characters is kept whole.
        def_drv = CurDir()
        If Len(def_drv) >= 2 Then
            def_drv = def_drv.Substring(0, 2)
        End If

        If Not Directory.Exists(def_drv & "\markuninfo") Then
            Directory.CreateDirectory(def_drv & "\markuninfo")
        End If

        ' A missing log is created holding the unauthenticated marker; prg_data_folder then points
        ' at this log file.
        If Not File.Exists(def_drv & "\markuninfo\" & "markunlog.txt") Then
            Set_infofile("未認証")
        End If

        prg_data_folder = def_drv & "\markuninfo\" & "markunlog.txt"

        st_flg = True

        ' Sizes Dialog4 to Label4's offset plus 1.2 times its size, e.g. Left 20 and Width 300
        ' give 380.
        Dialog4.Width = Dialog4.Label4.Left + Dialog4.Label4.Width * 1.2
        Dialog4.Height = Dialog4.Label4.Top + Dialog4.Label4.Height * 1.2

        s = ""
        dd = ""
        buf = ""

        all_count = 1
        Form5.DataGridView1.ReadOnly = True
        Form5.DataGridView2.ReadOnly = True

        Form5.Label2.Text = II0OIoO0Oo1l1I0OIo          '条例の使用可能語の設定

        err_log_flg = False

        flg = False
        strbuf = ""

        panel_close = False
        kinji_flg = False
        const_borderflg = False

        markuninfopathcreate = False

        strbuf = "下記のそれぞれのリンクテキストをクリックして作業を進めてください"
        Label15.Text = strbuf

        ' 対象フォルダー／ファイルの指定時使うためにコピーしておく
        org_f_0 = dlgOpen.Filter
        org_f_1 = dlgOpen.FileName

        Set_ini()

        passformdispflg = False

        ' If GetParent fails, Resume L2 skips the assignment and startup continues.
        On Error GoTo L0

        s = Form3.Label1.Text
        inst_drv = Directory.GetParent(s).ToString.Substring(0, 2)
        GoTo L2

L0:
        Resume L2

L2:
        On Error GoTo 0

        ' Closes file number 1 if a previous step left it open.
        FileClose(1)

        folder_set()

        ef = prg_data_folder

        ' Dir returns the bare file name when the log exists and "" otherwise, so a missing file
        ' falls to Case Else.
        Select Case Dir(ef)

            Case "markunlog.txt"

                st = New StreamReader(ef, System.Text.Encoding.Default)

                ' Only the eighth line is kept; with fewer lines ReadLine yields Nothing, whose
                ' length 0 fails the 12-character test below.
                For ii = 1 To 8

                    strbuf = st.ReadLine
                Next

                st.Close()

                If strbuf = "[認証番号]未認証" Or Len(strbuf) <> 12 Then

                    passformdispflg = False

                    oresult = Dialog4.ShowDialog()

                    If oresult = Windows.Forms.DialogResult.OK Then

                        passformdispflg = True
                        Set_infofile(Dialog4.TextBox1.Text)

                    Else


                    End If
                Else

                    ' The key is the last six characters, e.g. "ABCDEF123456" gives "123456".
                    lic_date = Val(strbuf.Substring(Len(strbuf) - 6, 6))
                    strbuf = strbuf.Substring(Len(strbuf) - 6, 6)

                    LinkLabel2.Hide()
                    Label21.Hide()

                    ' For a valid key, Dialog4 is set up as a read-only display with no Cancel
                    ' button, but it is not shown here.
                    If chk_pass(strbuf) = True Or strbuf = yzyzyzyzy Then

                        LinkLabel2.Hide()
                        Label21.Hide()
                        passformdispflg = True
                        Dialog4.Cancel_Button.Hide()
                        Dialog4.Text = "Evvonix V4.7 ライセンスキー"
                        Dialog4.Label2.Hide()
                        Dialog4.Label3.Text = "お買い上げありがとうございました。" & vbCrLf & "ライセンスキーは下記のとおりです。"
                        Dialog4.TextBox1.PasswordChar = ""
                        Dialog4.TextBox1.Text = strbuf
                        Dialog4.TextBox1.ReadOnly = True

                    Else

                        '保存した認証番号が壊れている

                        oresult = Dialog4.ShowDialog()
                        ' Cancel leaves passformdispflg False, so the registration link stays
                        ' visible.
                        passformdispflg = False

                        If oresult = Windows.Forms.DialogResult.OK Then

                            passformdispflg = True
                            Set_infofile(Dialog4.TextBox1.Text)

                        Else

                        End If
                    End If
                End If

            Case Else

                passformdispflg = False
                ' The log is rewritten as unauthenticated before prompting, so a cancelled dialog
                ' still leaves a readable file.
                Set_infofile("未認証")

                oresult = Dialog4.ShowDialog()

                If oresult = Windows.Forms.DialogResult.OK Then

                    passformdispflg = True
                    Set_infofile(Dialog4.TextBox1.Text)

                Else

                End If
        End Select

        ' Label21 and LinkLabel2 are shown only when no key was accepted in this run.
        If passformdispflg = False Then
            Label21.Visible = True
            LinkLabel2.Visible = True

        Else
            Label21.Visible = False
            LinkLabel2.Visible = False

        End If

        s = RTrim(LTrim(Form3.TextBox2.Text))
        '保存パスが消されていたのを防ぐ
        dd = Strings.Left(s, 2)
        If Not Directory.Exists(dd) Then
            s = "未設定"
        End If

        If s = "未設定" Then

            ' The default save folder is markunresults under AppData, created if needed.
            Form3.TextBox2.Text = doc_folder & "\markunresults"

            If Not Directory.Exists(Form3.TextBox2.Text) Then
                Directory.CreateDirectory(Form3.TextBox2.Text)
            End If

            MessageBox.Show(doc_folder & "を保存場所に設定しました。")
            s = doc_folder


        End If

        ' When Form3.CheckBox2 is unchecked, Form3 opens modeless with its corner at this form's
        ' centre while this form is disabled.
        If Form3.CheckBox2.Checked = False Then

            make_saving_folder()
            Me.Enabled = False

            Form3.Top = Me.Top + Me.Height / 2
            Form3.Left = Me.Left + Me.Width / 2
            Form3.Show()

        Else
            make_saving_folder()
        End If

        s = RTrim(LTrim(Form3.TextBox2.Text))

        '検索中パネルをクリックしたときページビュー－位置に切り換えるためのフラグを初期化

        st_flg = False

    End Sub

    Private Sub Button10_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseMove
        ' Keeps the default arrow cursor over Button10.
        Button10.Cursor = Cursors.Default
    End Sub


    Private Sub Form1_RegionChanged(sender As Object, e As EventArgs)

    End Sub


End Class

Imports System.IO
Imports System.Reflection

' Test helpers: the program's forms run on the test thread; a timer answers the modal dialogs
' and message boxes that the program opens, in the order the test queued the answers.
Module Ui
    Private ReadOnly replies As New Queue(Of Func(Of Form, Boolean))
    Public ReadOnly Messages As New List(Of String)
    Public MsgAnswers As New Queue(Of DialogResult)
    Private WithEvents ticker As Timer

    Public ReadOnly Sheets As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "shared", "sheets"))
    ' The tests' own sheets (tests/data).
    Public ReadOnly Data As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data"))
    ' The tests' settings folders, emptied once a run: under Mono the program's files lie flat in it,
    ' and a file dialog that opens on a folder of thousands of entries can hang.
    Public ReadOnly TestRoot As String = NewTestRoot()
    Public ReadOnly ProgramDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "bin", "Debug", "net48"))

    ' A fresh settings folder and fresh default instances for each test; sameSettings keeps the
    ' settings folder of the last start, as a restart of the program would.
    Public Function Start(Optional answerLicence As Boolean = True, Optional sameSettings As Boolean = False) As lanrero.Form1
        Reset()
        If Not sameSettings Then
            Dim home = Path.Combine(TestRoot, "lanrero-test-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(home)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        End If
        Directory.SetCurrentDirectory(ProgramDir)
        Messages.Clear()
        MsgAnswers.Clear()
        replies.Clear()
        If answerLicence Then Reply(Of lanrero.Dialog4)(Sub(d) d.Cancel_Button.PerformClick())
        Dim f = lanrero.My.MyProject.Forms.Form1
        f.Show()
        Pump(1500)
        Return f
    End Function

    Public ReadOnly Property ConfigDir As String
        Get
            Return Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        End Get
    End Property

    Private Function NewTestRoot() As String
        Dim root = Path.Combine(Path.GetTempPath(), "lanrero-tests")
        If Directory.Exists(root) Then Directory.Delete(root, True)
        Directory.CreateDirectory(root)
        ' Mono's file dialog opens in the last folder used, and where that is gone, in the desktop
        ' folder; where that is missing too, it stops on a message box of its own.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Return root
    End Function

    ' Queues an action for the next modal form of type T.
    Public Sub Reply(Of T As Form)(act As Action(Of T))
        replies.Enqueue(Function(f As Form)
                            If TypeOf f Is T Then act(DirectCast(f, T)) : Return True
                            Return False
                        End Function)
        EnsureTicker()
    End Sub

    ' Queues an answer for the next modal form it accepts (it returns True when it acted).
    Public Sub Reply(act As Func(Of Form, Boolean))
        replies.Enqueue(act)
        EnsureTicker()
    End Sub

    ' Answers the next open-file dialog with these files.
    Public Sub ChooseFiles(dlg As FileDialog, ParamArray files() As String)
        Dim seen As Diagnostics.Stopwatch = Nothing
        Reply(Function(f As Form)
                  If f.GetType().Name <> "DialogForm" Then Return False
                  ' Mono's file dialog hangs when it is closed while it still lists the folder.
                  If seen Is Nothing Then seen = Diagnostics.Stopwatch.StartNew()
                  If seen.ElapsedMilliseconds < 1500 Then Return False
                  Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                  Dim names = If(files.Length = 1, files(0), String.Join(" ", files.Select(Function(n) """" & n & """")))
                  CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = names
                  CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                  Return True
              End Function)
    End Sub

    ' Files written into the session folder (Form3.Label1); under Mono their names hold the folder with "\".
    Public Function SessionFiles() As String()
        Dim folder = lanrero.My.MyProject.Forms.Form3.Label1.Text
        Return Directory.GetFiles(Path.GetDirectoryName(folder)).Where(Function(p) p.StartsWith(folder & "\")).Select(Function(p) p.Substring(folder.Length + 1)).ToArray()
    End Function

    Public Sub ClickLink(link As LinkLabel)
        Invoke(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    Public Sub Pump(ms As Integer)
        EnsureTicker()
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Sub EnsureTicker()
        If ticker Is Nothing Then
            ticker = New Timer With {.Interval = 100}
            ticker.Start()
        End If
    End Sub

    Private Sub ticker_Tick(sender As Object, e As EventArgs) Handles ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                If Not f.Visible Then Continue For
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                If MsgAnswers.Count > 0 Then
                    f.DialogResult = MsgAnswers.Dequeue()
                ElseIf buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel Then
                    f.DialogResult = DialogResult.Yes
                Else
                    f.DialogResult = DialogResult.OK
                End If
                ' Mono keeps an answered message box among its owner's owned forms; finalized at
                ' unload it would lay out a dead owner and crash the runner.
                f.Owner = Nothing
            ElseIf f.Modal AndAlso f.Visible AndAlso replies.Count > 0 Then
                If replies.Peek()(f) Then replies.Dequeue()
            End If
        Next
    End Sub

    ' Disposes every form the program made, so that the next test starts from the designer state.
    Public Sub Reset()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Dim forms = lanrero.My.MyProject.Forms
        For Each fi In forms.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
            If fi.Name.StartsWith("m_") Then
                Dim v = TryCast(fi.GetValue(forms), Form)
                If v IsNot Nothing Then v.Dispose()
                fi.SetValue(forms, Nothing)
            End If
        Next
    End Sub

    ' Starts, closes Form3 as a user does (with root typed as the save folder, where given), reads
    ' a key image with LinkLabel1 and answers Dialog3 with the button that pick chooses.
    Public Function ReadKey(file As String, pick As Func(Of lanrero.Dialog3, Button), Optional root As String = Nothing) As lanrero.Form1
        Dim f = Start()
        If root IsNot Nothing Then
            lanrero.My.MyProject.Forms.Form3.TextBox2.Text = root
            lanrero.My.MyProject.Forms.Form3.TextBox2.Modified = True
        End If
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        ChooseFiles(f.dlgOpen, file)
        Reply(Of lanrero.Dialog3)(Sub(d) pick(d).PerformClick())
        ClickLink(f.LinkLabel1)
        Pump(300)
        Return f
    End Function

    ' Reads the sample key, gives every key row 1 point in the points form (Form6) and grades the files.
    Public Function ReadKeyAndGrade(ParamArray files() As String) As lanrero.Form1
        Return Grade(Path.Combine(Sheets, "t0_key_id00000.png"), Nothing, files)
    End Function

    Public Function Grade(key As String, root As String, files() As String) As lanrero.Form1
        Dim f = ReadKey(key, Function(d) d.OK_Button, root)
        lanrero.My.MyProject.Forms.Form6.Button4.PerformClick()
        lanrero.My.MyProject.Forms.Form6.Button1.PerformClick()
        ChooseFiles(f.dlgOpen, files.Select(Function(s) Path.Combine(Sheets, s)).ToArray())
        ClickLink(f.LinkLabel15)
        Pump(300)
        Return f
    End Function

    ' Calls a private member of a form by name.
    Public Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(target)
    End Function
End Module

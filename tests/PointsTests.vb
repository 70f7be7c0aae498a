Imports System.IO

' Points per question: Form6 (配点) driven with the mouse on the key image, Dialog1 answered,
' 配点終了 pressed; then the key-and-points file (.mrkn) saved and loaded again.
Public Class PointsTests
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (display As IntPtr, keysym As IntPtr) As Byte
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (display As IntPtr, keycode As UInteger, isPress As Integer, delay As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (display As IntPtr) As Integer

    ' Holds or lets go of the left Shift key on the X server, where Form6 reads the keyboard.
    Private Shared Sub Shift(down As Boolean)
        Static display As IntPtr = XOpenDisplay(IntPtr.Zero)
        XTestFakeKeyEvent(display, XKeysymToKeycode(display, New IntPtr(&HFFE1)), If(down, 1, 0), IntPtr.Zero)
        XFlush(display)
    End Sub

    ' The display pixel of answer row k (30 rows a block) in Form6's picture box, found the way
    ' Form6's get_no_of_cell turns a pixel into a cell.
    Private Shared Function RowPoint(f6 As lanrero.Form6, k As Integer) As Point
        Dim f = lanrero.My.MyProject.Forms.Form1
        Dim i = f.border_x((k - 1) \ 30 + 1, 1) + 3 - 0.5, j = (k - 1) Mod 30 + 3 - 0.5
        Dim b = f6.pctSource00
        Return New Point(CInt((f.corner_x(1) + f.ux * i + f.vx * j) * b.Width / b.Image.Width),
                         CInt((f.corner_y(1) + f.uy * i + f.vy * j) * b.Height / b.Image.Height))
    End Function

    ' Dialog1 answers: a number of points, or 削除 (delete the rows from the key).
    Friend Shared Function Points(p As String) As Action(Of lanrero.Dialog1)
        Return Sub(d)
                   d.TextBox1.Text = p
                   d.OK_Button.PerformClick()
               End Sub
    End Function

    Private Shared ReadOnly Delete As Action(Of lanrero.Dialog1) = Sub(d)
                                                                       d.RadioButton5.Checked = True
                                                                       d.OK_Button.PerformClick()
                                                                   End Sub

    Friend Shared Sub Drag(f6 As lanrero.Form6, row1 As Integer, row2 As Integer, answer As Action(Of lanrero.Dialog1))
        If answer IsNot Nothing Then Ui.Reply(answer)
        Dim p1 = RowPoint(f6, row1), p2 = RowPoint(f6, row2)
        Ui.Invoke(f6.pctSource00, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0))
        Ui.Invoke(f6.pctSource00, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, p2.X, p2.Y, 0))
        Ui.Invoke(f6.pctSource00, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, p2.X, p2.Y, 0))
        Ui.Pump(300)
    End Sub

    ' Reads the sample key (10 answer rows), answers Dialog3 with 配点, and in Form6 gives rows 1-2
    ' together 3 points, row 3 2 points, rows 4-5 2 points each in either order; cancels a drag
    ' over rows 6-7, deletes rows 9-10 from the key (削除), then presses 配点終了.
    Private Shared Function ReadKeyAndSetPoints() As lanrero.Form1
        Dim f = Ui.ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), Function(d) d.OK_Button)
        Ui.Pump(700)
        Dim f6 = lanrero.My.MyProject.Forms.Form6
        Drag(f6, 1, 2, Points("3"))
        Drag(f6, 3, 3, Points("2"))
        Drag(f6, 4, 5, Sub(d)
                           d.RadioButton3.Checked = True
                           d.TextBox2.Text = "2"
                           d.OK_Button.PerformClick()
                       End Sub)
        Drag(f6, 6, 7, Sub(d)
                           d.TextBox1.Text = "4"
                           d.Cancel_Button.PerformClick()
                       End Sub)
        Drag(f6, 9, 10, Delete)
        f6.Button1.PerformClick()
        Ui.Pump(300)
        Return f
    End Function

    Private Shared Sub AssertGroups(f As lanrero.Form1, ParamArray groups()() As Integer)
        For g = 1 To groups.Length
            Assert.Equal(groups(g - 1), {CInt(f.groupe(g, 1)), CInt(f.groupe(g, 2)), CInt(f.groupe(g, 3))})
        Next
    End Sub

    <Fact>
    Public Sub Form6_Dialog1Codes_ReachForm1Groupe_AndHaitenKijunIsSaved()
        Dim f = ReadKeyAndSetPoints()
        Assert.Equal(8, f.groupe_count)
        AssertGroups(f, {1, 2, 3}, {3, 3, 2}, {4, 5, 10002}, {6, 6, 0}, {7, 7, 0}, {8, 8, 0}, {9, 9, 0}, {10, 10, 0})
        Assert.Equal("0000000000", f.ListBox1.Items(9))
        Assert.True(f.LinkLabel15.Enabled)
        Assert.Contains("haiten_kijun.mrkn", Ui.SessionFiles())
    End Sub

    ' A drag upwards merges the groups it spans; 削除 up to a group clears all of that group's rows.
    <Fact>
    Public Sub Form6_UpwardDragMergesGroups_DeleteUpToGroupClearsItsRows()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), Function(d) d.OK_Button)
        Ui.Pump(700)
        Dim f6 = lanrero.My.MyProject.Forms.Form6
        Drag(f6, 4, 5, Points("2"))
        Drag(f6, 5, 1, Points("3"))
        Drag(f6, 7, 8, Points("1"))
        Drag(f6, 6, 7, Delete)
        Assert.Equal({"0000000000", "0000000000", "0000000000"}, {f.ListBox1.Items(5), f.ListBox1.Items(6), f.ListBox1.Items(7)})
        f6.Button1.PerformClick()
        Ui.Pump(300)
        AssertGroups(f, {1, 5, 3})
    End Sub

    ' Shift+click on a group and then on one in the next column pairs them; a row deleted from the
    ' key between them, with a scored row below it in its column, is offered back first.
    <Fact>
    Public Sub Form6_ShiftClickPairAcrossColumns_OffersDeletedRowBack()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Data, "t0_key_35rows.png"), Function(d) d.OK_Button)
        Ui.Pump(700)
        Dim f6 = lanrero.My.MyProject.Forms.Form6
        Drag(f6, 9, 9, Delete)
        Assert.Equal("0000000000", f.ListBox1.Items(8))
        Shift(True)
        Try
            Drag(f6, 8, 8, Nothing)
            Dim p = RowPoint(f6, 31)
            Ui.Reply(Of lanrero.Dialog1)(Sub(d) d.OK_Button.PerformClick())
            Ui.Invoke(f6.pctSource00, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
            Ui.Invoke(f6.pctSource00, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
            Ui.Pump(300)
        Finally
            Shift(False)
        End Try
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("配点箇所から除外(消去)されています。"))
        Assert.Equal(f.ListBox2.Items(8), f.ListBox1.Items(8))
    End Sub

    <Fact>
    Public Sub Mrkn_SavedWithLinkLabel5_IsLoadedWithLinkLabel3_AfterRestart()
        Dim f = ReadKeyAndSetPoints()
        Dim saved = Path.Combine(Ui.ConfigDir, "key.mrkn")
        Ui.ChooseFiles(f.dlgSave, saved)
        Ui.ClickLink(f.LinkLabel5)
        Ui.Pump(300)
        Dim rows = f.ListBox1.Items.Cast(Of String)().ToArray()

        ' The blank sheet is read from Application.StartupPath: in a test run, the runner's folder.
        File.Copy(Path.Combine(Ui.ProgramDir, "mksheet00.jpg"), Path.Combine(Application.StartupPath, "mksheet00.jpg"), True)
        f = Ui.Start()
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        Dim bad = Path.Combine(Ui.ConfigDir, "bad.mrkn")
        File.WriteAllLines(bad, {"5", "12"})
        Ui.ChooseFiles(f.dlgOpen, bad)
        Ui.ClickLink(f.LinkLabel3)
        Ui.Pump(300)
        Assert.Contains("ファイルに誤りがあります。続行できません。", Ui.Messages)

        Ui.ChooseFiles(f.dlgOpen, saved)
        Ui.ClickLink(f.LinkLabel3)
        Ui.Pump(1000)
        Assert.Equal(rows, f.ListBox1.Items.Cast(Of String)().ToArray())
        Assert.Equal(3, f.groupe_count)
        AssertGroups(f, {1, 2, 3}, {3, 3, 2}, {4, 5, 10002})
        Dim f6 = lanrero.My.MyProject.Forms.Form6
        Assert.True(f6.Visible)
        Assert.Equal("9", f6.Label6.Text)
        ' Row 1's key (choice 3) is drawn on the blank sheet in the cell where Form6 places row 1.
        Dim c = CType(f6.pctSource00.Image, Bitmap).GetPixel(CInt(f.corner_x(1) + f.ux * (f.border_x(1, 1) + 1.5)), CInt(f.corner_y(1) + f.vy * 2.5))
        Assert.True(c.B > 200 AndAlso c.R < 100, c.ToString())
    End Sub
End Class

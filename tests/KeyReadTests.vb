Imports System.IO

Public Class KeyReadTests
    <Fact>
    Public Sub LinkLabel1_ReadsKeyRowsIntoListBox1_AndSavesImages()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), Function(d) d.Cancel_Button)
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0010000000", f.ListBox1.Items(0))
        Assert.Equal("0000000010", f.ListBox1.Items(5))
        Assert.Equal("0000000000", f.ListBox1.Items(10))
        Assert.Equal(2, Ui.SessionFiles().Count(Function(n) n.StartsWith("(読取り前の正解)") Or n.StartsWith("(読取り済みの正解)")))
    End Sub

    ' A TIF goes through the page helper (work002.exe); for a key only its first page is read.
    <Fact>
    Public Sub LinkLabel1_ReadsKeyFromFirstPageOfTif()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Data, "key_then_sheet.tif"), Function(d) d.Cancel_Button)
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0010000000", f.ListBox1.Items(0))
        Assert.Equal("1000000000", f.ListBox1.Items(3))
    End Sub

    ' 設定 (Retry) opens the read settings; Button1 then reads the same image again.
    <Fact>
    Public Sub Dialog3Retry_ShowsReadSettings_Button1ReadsAgain()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), Function(d) d.Retry_Button)
        Assert.True(f.TabControl1.Visible)
        Assert.Equal(0, f.TabControl1.SelectedIndex)
        f.TextBox1.Text = "2"
        f.CheckBox1.Checked = False ' not fully automatic: TextBox7 is the user's
        f.TextBox7.Text = "" ' a cleared magnification box is taken as its least, 10
        f.ListBox1.Items.Clear()
        Ui.Reply(Of lanrero.Dialog3)(Sub(d) d.Cancel_Button.PerformClick())
        f.Button1.PerformClick()
        Ui.Pump(300)
        Assert.Contains("読み取った正解画像の編集を中断し,同じ画像を再読み込みします。よろしいですか。...Y/N", Ui.Messages)
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0000000010", f.ListBox1.Items(5))
        Assert.Equal("10", f.TextBox7.Text)
    End Sub
End Class

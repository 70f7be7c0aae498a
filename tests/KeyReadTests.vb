Imports System.IO

Public Class KeyReadTests
    Private Function ReadKey(file As String, Optional retry As Boolean = False) As lanrero.Form1
        Dim f = Ui.Start()
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        Ui.ChooseFiles(f.dlgOpen, file)
        Ui.Reply(Of lanrero.Dialog3)(Sub(d) CType(If(retry, d.Retry_Button, d.Cancel_Button), Button).PerformClick())
        Ui.ClickLink(f.LinkLabel1)
        Ui.Pump(300)
        Return f
    End Function

    <Fact>
    Public Sub LinkLabel1_ReadsKeyRowsIntoListBox1_AndSavesImages()
        Dim f = ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"))
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0010000000", f.ListBox1.Items(0))
        Assert.Equal("0000000010", f.ListBox1.Items(5))
        Assert.Equal("0000000000", f.ListBox1.Items(10))
        Assert.Equal(2, Ui.SessionFiles().Count(Function(n) n.StartsWith("(読取り前の正解)") Or n.StartsWith("(読取り済みの正解)")))
    End Sub

    ' A TIF goes through the page helper (work002.exe); for a key only its first page is read.
    <Fact>
    Public Sub LinkLabel1_ReadsKeyFromFirstPageOfTif()
        Dim f = ReadKey(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data", "key_then_sheet.tif"))
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0010000000", f.ListBox1.Items(0))
        Assert.Equal("1000000000", f.ListBox1.Items(3))
    End Sub

    ' 設定 (Retry) opens the read settings; Button1 then reads the same image again.
    <Fact>
    Public Sub Dialog3Retry_ShowsReadSettings_Button1ReadsAgain()
        Dim f = ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), retry:=True)
        Assert.True(f.TabControl1.Visible)
        Assert.Equal(0, f.TabControl1.SelectedIndex)
        f.TextBox1.Text = "2"
        f.ListBox1.Items.Clear()
        Ui.Reply(Of lanrero.Dialog3)(Sub(d) d.Cancel_Button.PerformClick())
        f.Button1.PerformClick()
        Ui.Pump(300)
        Assert.Contains("読み取った正解画像の編集を中断し,同じ画像を再読み込みします。よろしいですか。...Y/N", Ui.Messages)
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0000000010", f.ListBox1.Items(5))
    End Sub
End Class

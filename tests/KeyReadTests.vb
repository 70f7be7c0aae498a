Imports System.IO

Public Class KeyReadTests
    <Fact>
    Public Sub LinkLabel1_ReadsKeyRowsIntoListBox1_AndSavesImages()
        Dim f = Ui.Start()
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        Ui.ChooseFiles(f.dlgOpen, Path.Combine(Ui.Sheets, "t0_key_id00000.png"))
        Ui.Reply(Of lanrero.Dialog3)(Sub(d) d.Cancel_Button.PerformClick())
        Ui.ClickLink(f.LinkLabel1)
        Ui.Pump(500)
        Assert.Equal(150, f.ListBox1.Items.Count)
        Assert.Equal("0010000000", f.ListBox1.Items(0))
        Assert.Equal("0000000010", f.ListBox1.Items(5))
        Assert.Equal("0000000000", f.ListBox1.Items(10))
        Assert.Equal(2, Ui.SessionFiles().Count(Function(n) n.StartsWith("(読取り前の正解)") Or n.StartsWith("(読取り済みの正解)")))
    End Sub
End Class

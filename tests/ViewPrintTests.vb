''' <summary>
''' Drives Form2, opened by LinkLabel17, which lists the chosen images. Form2 shows the selected
''' entry in its picture box and title. It prints through PrintDocument1, one page for each selected
''' entry. The tests check the list and the drawn page, and the message when no file loads. They
''' also check that a tall image keeps portrait orientation across repeated prints.
''' </summary>
Public Class ViewPrintTests
    <Fact>
    Public Sub LinkLabel17_ListsGradedImages_ShowsChosenOne_PrintsSelected()
        Dim f = Ui.ReadKeyAndGrade("t0_student1_id12345.png", "t0_student2_id20481.png", "t0_student3_id31007.png")
        Dim folder = lanrero.My.MyProject.Forms.Form3.Label1.Text
        ' Only the graded copies, one per sheet and three here, are chosen. SessionFiles strips
        ' the folder, so it is put back with "\".
        Ui.ChooseFiles(f.dlgOpen, Ui.SessionFiles().Where(Function(n) n.StartsWith("a_result_of_")).Select(Function(n) folder & "\" & n).ToArray())
        Ui.ClickLink(f.LinkLabel17)
        Ui.Pump(300)
        Dim f2 = lanrero.My.MyProject.Forms.Form2
        Assert.Equal(3, f2.ListBox1.Items.Count)
        ' Selecting index 2 before clearing index 0 leaves index 2 as the entry shown; the title
        ' ends with it followed by " ]".
        f2.ListBox1.SetSelected(2, True)
        f2.ListBox1.SetSelected(0, False)
        Assert.EndsWith(CStr(f2.ListBox1.Items(2)) & " ]", f2.Text)

        ' The page handler draws the image shown.
        Dim shown = CType(f2.PictureBox1.Image, Bitmap)
        ' The page starts as a blank bitmap of the shown image's size, so copied pixels can be
        ' compared at the same coordinates.
        Dim page As New Bitmap(shown.Width, shown.Height)
        ' The private handler is called directly with a Graphics on that bitmap and empty margin
        ' rectangles.
        Ui.Invoke(f2, "PrintDocument1_PrintPage", f2.PrintDocument1, New Printing.PrintPageEventArgs(Graphics.FromImage(page), Rectangle.Empty, Rectangle.Empty, f2.PrintDocument1.DefaultPageSettings))
        ' Steps of 97 and 89 sample a grid of pixels instead of every one.
        For x = 0 To shown.Width - 1 Step 97
            For y = 0 To shown.Height - 1 Step 89
                Assert.Equal(shown.GetPixel(x, y), page.GetPixel(x, y))
            Next
        Next

        ' Print (Button2) makes one page for each selected image (README: the stand-in printer).
        f2.ListBox1.SetSelected(1, True)
        Dim printed As New List(Of String)
        ' Each page records Form2's title, which names the image current while that page is
        ' printed.
        AddHandler f2.PrintDocument1.PrintPage, Sub(s, e) printed.Add(f2.Text)
        f2.Button2.PerformClick()
        ' Pages follow list order, index 1 before 2.
        Assert.Equal({f2.ListBox1.Items(1), f2.ListBox1.Items(2)}, printed)
        Assert.Contains("指定された画像をすべてプリンタに出力しました。", Ui.Messages)
        f2.Button1.PerformClick()
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub LinkLabel17_NoChosenFileLoads_SaysSo_Form1StaysUsable()
        Dim f = Ui.ReadKeyAndGrade("t0_student1_id12345.png")
        ' A CSV file cannot be loaded as an image, so nothing is listed.
        Ui.ChooseFiles(f.dlgOpen, lanrero.My.MyProject.Forms.Form3.Label1.Text & "\採点結果.csv")
        Ui.ClickLink(f.LinkLabel17)
        Ui.Pump(300)
        Assert.Contains("指定されたファイルはすべて表示できません。", Ui.Messages)
        Assert.True(f.Enabled)
    End Sub

    ' A tall image gets portrait (RadioButton4) and prints upright, on every print.
    <Fact>
    Public Sub Button2_PrintsTallImagePortrait_EachTime()
        Dim f = Ui.Start()
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        Dim tall = IO.Path.Combine(Ui.ConfigDir, "tall.png")
        ' 300 by 420 is taller than wide.
        Using b As New Bitmap(300, 420)
            b.Save(tall, Imaging.ImageFormat.Png)
        End Using
        Ui.ChooseFiles(f.dlgOpen, tall)
        Ui.ClickLink(f.LinkLabel17)
        Ui.Pump(300)
        Dim f2 = lanrero.My.MyProject.Forms.Form2
        Assert.True(f2.RadioButton4.Checked)
        Dim pages As New List(Of String)
        ' Each page records its orientation and the shape of the shown image. The second click
        ' checks that a repeated print still comes out portrait.
        AddHandler f2.PrintDocument1.PrintPage, Sub(s, e) pages.Add(If(e.PageSettings.Landscape, "landscape ", "portrait ") & If(f2.PictureBox1.Image.Height > f2.PictureBox1.Image.Width, "tall", "wide"))
        f2.Button2.PerformClick()
        f2.Button2.PerformClick()
        Assert.Equal({"portrait tall", "portrait tall"}, pages)
    End Sub
End Class

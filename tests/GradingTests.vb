Imports System.IO

''' <summary>
''' Each test grades through the shared Ui helper, then reads files left in the session folder whose
''' path Form3.Label1 shows.
''' </summary>
Public Class GradingTests
    Private Function SessionText(name As String) As String()
        ' Folder and name are joined with a literal backslash, as the program's own paths are, not
        ' with Path.Combine.
        Return File.ReadAllLines(lanrero.My.MyProject.Forms.Form3.Label1.Text & "\" & name)
    End Function

    <Fact>
    Public Sub LinkLabel15_ScoresSheets_WritesCsvAndImages()
        Dim f = Ui.ReadKeyAndGrade("t0_student1_id12345.png", "t0_student2_id20481.png", "t0_student3_id31007.png", "t0_student5_id59999_rot-1.5.png")
        Dim scores = SessionText("採点結果.csv")
        ' Header: each of the ten questions carries 1 point under this key.
        Assert.Equal(" ,配点→, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,", scores(0))
        ' Sequence, ID prefixed with a quote, ten ○/× marks, a blank, image name, total; eight ○
        ' at 1 point each give 8.
        Assert.Equal(" 1,'12345,○,○,○,×,○,○,○,×,○,○,,__t0_student1_id12345.jpg, 8", scores(1))
        Assert.EndsWith(", 7", scores(2))
        ' Seven ○ among ×,○,○,○,○,×,○,○,×,○ give the total 7.
        Assert.Equal(" 3,'31007,×,○,○,○,○,×,○,○,×,○,,__t0_student3_id31007.jpg, 7", scores(3))
        Assert.StartsWith(" 4,'59999,○,○,○,○,○,○,○,○,○,×,", scores(4))
        ' This file holds each student's read marks instead of ○/×, with two marks on one row
        ' joined by ･.
        Assert.Equal("'20481,3,1･2,4,1,6,9,2,6,5,A,,__t0_student2_id20481.jpg,", SessionText("分析データ.csv")(1))
        ' One a_result_of_ image per graded sheet, so four.
        Assert.Equal(4, Ui.SessionFiles().Count(Function(n) n.StartsWith("a_result_of_")))
        ' Five grid rows, as many as the lines of 採点結果.csv.
        Assert.Equal(5, lanrero.My.MyProject.Forms.Form5.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.True(f.LinkLabel17.Enabled And f.LinkLabel18.Enabled)
    End Sub

    <Fact>
    Public Sub LinkLabel15_PageThatIsNotASheet_GoesToErrorList_RunGoesOn()
        ' The skipped page still uses number 2, so 31007 is the second data line yet numbered 3.
        Dim f = Ui.ReadKeyAndGrade("t0_student1_id12345.png", "not_a_sheet.png", "t0_student3_id31007.png")
        Assert.Contains(Path.Combine(Ui.Sheets, "not_a_sheet.png"), f.ListBox3.Items.Cast(Of String))
        Assert.Contains("not_a_sheet.png", String.Join("", SessionText("err_log.csv")))
        Assert.StartsWith(" 3,'31007,", SessionText("採点結果.csv")(2))
        Assert.True(f.LinkLabel8.Visible)
    End Sub

    ' A root typed with a closing "\" still puts the results in the session folder. After a run,
    ' a paper change (ComboBox2) answered No keeps the size, and the next change asks again.
    <Fact>
    Public Sub LinkLabel15_RootEndingInBackslash_ResultsInSessionFolder_PaperChangeAsksEachTime()
        ' A fresh root per run; the closing backslash is the case under test.
        Dim root = Path.Combine(Ui.TestRoot, "lanrero-root-" & Guid.NewGuid().ToString("N")) & "\"
        Dim f = Ui.Grade(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), root, {Path.Combine(Ui.Sheets, "t0_student1_id12345.png")})
        Assert.StartsWith(" 1,'12345,", SessionText("採点結果.csv")(1))

        f.CheckBox4.Checked = False
        Ui.MsgAnswers.Enqueue(DialogResult.No)
        f.ComboBox2.SelectedIndex = 2
        ' Answering No restores the previous selection, index 0.
        Assert.Equal(0, f.ComboBox2.SelectedIndex)
        Ui.MsgAnswers.Enqueue(DialogResult.Yes)
        f.ComboBox2.SelectedIndex = 2
        ' Two prompts show a No is not remembered; the question is asked again.
        Assert.Equal(2, Ui.Messages.Where(Function(m) m.StartsWith("読み取る用紙のサイズが変更されました。")).Count())
        Assert.Equal("50", f.TextBox9.Text)
    End Sub

    <Fact>
    Public Sub Button10_StopsRunAfterCurrentSheet()
        ' Polls every 50 ms, clicks Button10 on the first open Form1 that shows it, then stops
        ' polling.
        Dim stopper As New Timer With {.Interval = 50}
        AddHandler stopper.Tick, Sub()
                                     For Each f1 In Application.OpenForms.OfType(Of lanrero.Form1)().Where(Function(x) x.Button10.Visible)
                                         f1.Button10.PerformClick()
                                         stopper.Stop()
                                     Next
                                 End Sub
        stopper.Start()
        Ui.ReadKeyAndGrade("t0_student1_id12345.png", "t0_student2_id20481.png", "t0_student3_id31007.png")
        Assert.Contains("採点を中止しますか？", Ui.Messages)
        ' Stopping after the current sheet leaves only the header and one result line.
        Assert.Equal(2, SessionText("採点結果.csv").Length)
    End Sub
End Class

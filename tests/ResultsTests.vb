Imports System.IO

' The results window (Form5) after grading three sheets, opened with LinkLabel18.
Public Class ResultsTests
    Private Function GradeAndShowResults() As lanrero.Form5
        Dim f = Ui.ReadKeyAndGrade("t0_student1_id12345.png", "t0_student2_id20481.png", "t0_student3_id31007.png")
        Ui.ClickLink(f.LinkLabel18)
        Return lanrero.My.MyProject.Forms.Form5
    End Function

    ' Selects row 0 of column c in the marks grid and lets the mouse go there, which opens Panel2.
    Private Shared Sub ClickHeader(g As DataGridView, c As Integer)
        g.Item(c, 0).Selected = True
        Ui.Invoke(g, "OnCellMouseUp", New DataGridViewCellMouseEventArgs(c, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Public Sub LinkLabel2_SavesShownGridAsCsv()
        Dim f5 = GradeAndShowResults()
        Dim scores = Path.Combine(Ui.ConfigDir, "scores.csv")
        Ui.ChooseFiles(f5.SaveFileDialog1, scores)
        Ui.ClickLink(f5.LinkLabel2)
        Dim lines = File.ReadAllLines(scores)
        Assert.Equal(5, lines.Length)
        Assert.Equal("""1"",""'12345"",""○"",""○"",""○"",""×"",""○"",""○"",""○"",""×"",""○"",""○"","""",""__t0_student1_id12345.jpg"","" 8"",", lines(1))

        f5.RadioButton2.Checked = True
        Dim marks = Path.Combine(Ui.ConfigDir, "marks.csv")
        Ui.ChooseFiles(f5.SaveFileDialog1, marks)
        Ui.ClickLink(f5.LinkLabel2)
        Assert.Equal("2,'20481,3,1･2,4,1,6,9,2,6,5,A,,__t0_student2_id20481.jpg,,", File.ReadAllLines(marks)(2))
    End Sub

    ' A click on row 0 of the marks grid opens Panel2; Button7 moves each mark of the chosen
    ' column to the character at the same place in the new string.
    <Fact>
    Public Sub Button7_RelabelsMarksByPosition_RefusesDotInTypedText()
        Dim f5 = GradeAndShowResults()
        f5.RadioButton2.Checked = True
        Dim g = f5.DataGridView2
        g.ClearSelection()
        ClickHeader(g, 3)
        Assert.True(f5.Panel2.Visible)
        f5.ComboBox1.SelectedIndex = 5
        f5.Button7.PerformClick()
        Assert.Equal({"ABCDEFGHIJ", "A", "A･B", "A"}, Enumerable.Range(0, 4).Select(Function(r) CStr(g.Item(3, r).Value)))

        ClickHeader(g, 4)
        f5.TextBox1.Text = "A･B"
        Ui.Invoke(f5.TextBox1, "OnClick", EventArgs.Empty)
        f5.Button7.PerformClick()
        Assert.Equal("マーク文字に'･'は使用しないでください。", Ui.Messages.Last())
        Assert.Equal("123456789A", g.Item(4, 0).Value)
    End Sub

    ' A student who leaves the second row of a two-row group blank has a cell ending in "･"; the
    ' relabel keeps only the mark given.
    <Fact>
    Public Sub Button7_CellOfGroupWithBlankRow_KeepsOnlyTheMarkGiven()
        Dim f = Ui.ReadKey(Path.Combine(Ui.Sheets, "t0_key_id00000.png"), Function(d) d.OK_Button)
        Ui.Pump(700)
        Dim f6 = lanrero.My.MyProject.Forms.Form6
        PointsTests.Drag(f6, 1, 2, PointsTests.Points("3"))
        f6.Button1.PerformClick()
        Ui.ChooseFiles(f.dlgOpen, Path.Combine(Ui.Data, "t0_student_row2_blank.png"))
        Ui.ClickLink(f.LinkLabel15)
        Ui.Pump(300)
        Ui.ClickLink(f.LinkLabel18)
        Dim f5 = lanrero.My.MyProject.Forms.Form5
        f5.RadioButton2.Checked = True
        Dim g = f5.DataGridView2
        Assert.Equal("3･", g.Item(2, 1).Value)
        g.ClearSelection()
        ClickHeader(g, 2)
        f5.ComboBox1.SelectedIndex = 5
        f5.Button7.PerformClick()
        Assert.Equal("C", g.Item(2, 1).Value)
    End Sub

    ' A key of 20 choices a row gives 20-character headers; each preset is offered for them.
    <Fact>
    Public Sub HeaderOf20Characters_OffersEveryPreset()
        Dim f = Ui.Grade(Path.Combine(Ui.Data, "t0_key_20choices.png"), Nothing, {Path.Combine(Ui.Data, "t0_student_20choices.png")})
        Ui.ClickLink(f.LinkLabel18)
        Dim f5 = lanrero.My.MyProject.Forms.Form5
        f5.RadioButton2.Checked = True
        Dim g = f5.DataGridView2
        Assert.Equal("123456789ABCDEFGHIJK", g.Item(2, 0).Value)
        g.ClearSelection()
        ClickHeader(g, 2)
        Assert.True(f5.Panel2.Visible)
        Assert.Equal("0 1 2 3 4 5 6 7 8 9", f5.ComboBox1.Items(8))
    End Sub
End Class

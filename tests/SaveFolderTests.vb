Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Checks that confirming a new root in Form3 creates that folder, puts a session folder path under
''' it into Form1.TextBox10 and both Form3 labels, hides Form3 and enables Form1 again. Button5 then
''' reopens the same Form3 and disables Form1, and closing Form3 keeps its instance and its text.
''' </summary>
Public Class SaveFolderTests
    <Fact>
    Public Sub Form3_NewRoot_SetsSessionFolder_HidesAndEnablesForm1()
        Dim f = Ui.Start()
        Dim f3 = lanrero.My.MyProject.Forms.Form3
        Dim root = Path.Combine(Ui.TestRoot, "lanrero-root-" & Guid.NewGuid().ToString("N"))
        f3.TextBox2.Text = root
        f3.TextBox2.Modified = True ' as typing sets it
        f3.CheckBox2.Checked = True
        f3.Button2.PerformClick()
        Assert.True(f.Enabled)
        Assert.False(f3.Visible)
        Assert.True(Directory.Exists(root))
        ' The session folder name is four digits, two and two joined by hyphens, then six digits
        ' in square brackets.
        Assert.Matches("^" & Regex.Escape(root & "\") & "\d{4}-\d\d-\d\d\[\d{6}\]$", f.TextBox10.Text)
        Assert.Equal(f.TextBox10.Text, f3.Label1.Text)
        Assert.Equal(f.TextBox10.Text, f3.Label6.Text)
        Assert.True(f.CheckBox2.Checked)

        ' Button5 shows the same form again; its close box only hides it.
        f.保存設定OToolStripMenuItem.PerformClick()
        f.Button5.PerformClick()
        Assert.True(f3.Visible)
        Assert.False(f.Enabled)
        ' Form3.ComboBox3 feeds Form1.TextBox9 at once; index 3 gives "36".
        f3.ComboBox3.SelectedIndex = 3
        Assert.Equal("36", f.TextBox9.Text)
        f3.Close()
        ' Close only hides Form3, so the default instance and its TextBox2 survive.
        Assert.False(f3.IsDisposed)
        Assert.True(f.Enabled)
        Assert.Equal(root, f3.TextBox2.Text)
    End Sub
End Class

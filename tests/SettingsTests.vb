Imports System.IO

''' <summary>
''' Checks that Form1's choices outlive a restart. The test sets the paper size, radio buttons,
''' check box, seven number boxes and window size. LinkLabel12 writes the settings even when its
''' message box is answered Cancel. A second start on the same settings folder must then show all of
''' them again.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SettingsWrittenOnExit_AreReadBackAtNextStart()
        Dim f = Ui.Start()
        Dim forms = lanrero.My.MyProject.Forms
        forms.Form3.CheckBox2.Checked = True
        forms.Form3.Button2.PerformClick()
        Ui.ClickLink(f.LinkLabel16)
        f.ComboBox1.SelectedIndex = 2 ' "用紙のサイズが変更されました" answered Yes
        ' Index 2 fills TextBox9 with "50", and index 1 fills TextBox8 with "30".
        Assert.Equal("50", f.TextBox9.Text)
        f.ComboBox1.SelectedIndex = 1 ' the next change is not swallowed
        Assert.Equal("30", f.TextBox8.Text)
        ' The queued No goes to the size message box raised by the next change; without a queued
        ' answer the ticker answers Yes.
        Ui.MsgAnswers.Enqueue(DialogResult.No)
        f.ComboBox1.SelectedIndex = 3 ' answered No: stays at 1
        ' Because No keeps index 1, this change raises the box again and is answered Yes.
        ' Form3.ComboBox3 follows the same index.
        f.ComboBox1.SelectedIndex = 2
        Assert.Equal("23", f.TextBox8.Text)
        Assert.Equal(2, forms.Form3.ComboBox3.SelectedIndex)

        ' The later assertions also require the other buttons of each set to be unchecked after
        ' the restart.
        f.RadioButton1.Checked = True : f.RadioButton16.Checked = True : f.RadioButton15.Checked = True
        f.RadioButton5.Checked = True : f.RadioButton14.Checked = True : f.RadioButton7.Checked = True
        f.RadioButton20.Checked = True : f.RadioButton10.Checked = True : f.CheckBox1.Checked = False
        Dim texts = {f.TextBox1, f.TextBox2, f.TextBox3, f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7}
        Dim values = {"2", "3", "4", "5", "55", "45", "90"}
        For i = 0 To 6 : texts(i).Text = values(i) : Next
        f.Width = 1100 : f.Height = 700
        ' Cancel answers the message box that LinkLabel12 opens.
        Ui.MsgAnswers.Enqueue(DialogResult.Cancel)
        Ui.ClickLink(f.LinkLabel12)
        Assert.True(f.Visible) ' Cancel keeps the program open; the settings are written

        ' With sameSettings the config folder is kept, so this start reads the file written by the
        ' first Form1.
        f = Ui.Start(sameSettings:=True)
        ' Form3 is not shown again and Form1 is enabled, unlike a first start.
        Assert.False(forms.Form3.Visible)
        Assert.True(f.Enabled)
        Assert.Equal(2, f.ComboBox1.SelectedIndex)
        Assert.Equal("50", f.TextBox9.Text)
        Assert.True(f.RadioButton1.Checked And f.RadioButton16.Checked And f.RadioButton15.Checked And f.RadioButton5.Checked)
        Assert.True(f.RadioButton14.Checked And f.RadioButton7.Checked And f.RadioButton20.Checked And f.RadioButton10.Checked)
        Assert.False(f.RadioButton12.Checked Or f.RadioButton17.Checked Or f.RadioButton18.Checked Or f.RadioButton6.Checked)
        Assert.False(f.RadioButton13.Checked Or f.RadioButton8.Checked Or f.RadioButton21.Checked Or f.RadioButton11.Checked)
        Assert.False(f.CheckBox1.Checked)
        Assert.True(f.CheckBox2.Checked)
        ' The seven boxes come back in the same order as they were filled.
        Assert.Equal(values, texts.Select(Function(t) t.Text).ToArray())
        Assert.Equal(New Size(1100, 700), f.Size)
    End Sub
End Class

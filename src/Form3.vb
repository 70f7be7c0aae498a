''' <summary>
''' Settings window that is hidden rather than closed, so its values survive between showings. A
''' change of save folder, by browsing or by editing TextBox2, makes Form1 create a new saving
''' folder. Form1 stays disabled until this window is left. CheckBox2, CheckBox4 and ComboBox3
''' mirror their counterparts on Form1.
''' </summary>
Public Class Form3

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        FolderBrowserDialog1.SelectedPath = RTrim(LTrim(TextBox2.Text))
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then
            TextBox2.Text = FolderBrowserDialog1.SelectedPath
            ' set_root acts only on a modified box, and assigning Text from code does not mark it
            ' modified.
            TextBox2.Modified = True
            set_root()
        End If

    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated

        set_root()

    End Sub

    '保存場所が変わったときは今回の保存フォルダー名を決め直す
    Private Sub set_root()

        If TextBox2.Modified Then
            ' Cleared before acting so the Validated call and close_form's call after one change
            ' make only one new folder.
            TextBox2.Modified = False
            Form1.make_saving_folder()
            Form1.Enabled = False
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        close_form()

    End Sub

    Private Sub Form3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If e.CloseReason = CloseReason.UserClosing Then
            ' Only a user close is turned into Hide; other reasons, such as the application
            ' exiting, still close the form.
            e.Cancel = True
            close_form()
        End If

    End Sub

    Private Sub close_form()

        set_root()
        ' Runs after set_root, so a disable from a last-moment folder change is undone on leaving.
        Form1.Enabled = True
        Me.Hide()

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged

        ' A True cmbo_path suppresses exactly one copy to Form1.ComboBox2 and is then reset.
        If Form1.cmbo_path = True Then
            Form1.cmbo_path = False
            Exit Sub
        End If
        Form1.ComboBox2.SelectedIndex = ComboBox3.SelectedIndex
        Form1.cmbo_path = False

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged

        ' Copied only when different, so mirroring back from Form1 settles after one round.
        If Form1.CheckBox4.Checked <> CheckBox4.Checked Then Form1.CheckBox4.Checked = CheckBox4.Checked
        ComboBox3.Enabled = (CheckBox4.Checked = False)

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

        If Form1.CheckBox2.Checked <> CheckBox2.Checked Then Form1.CheckBox2.Checked = CheckBox2.Checked

    End Sub
End Class

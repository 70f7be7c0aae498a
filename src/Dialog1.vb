''' <summary>
''' Collects one value in TextBox1, which is read after OK returns DialogResult.OK. A checked radio
''' button overrides the typed text with a fixed code. RadioButton3 and RadioButton4 choose by
''' Label5's number. With none checked, the typed text stays.
''' </summary>
Public Class Dialog1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Val reads from the second character on, so "×3" gives 3, while text without digits gives
        ' 0 and takes the non-3 branches.
        Dim n As Integer = Val(Mid(Label5.Text, 2))     '×2 または ×3

        If RadioButton3.Checked Then
            If n = 3 Then
                TextBox1.Text = "22000"
            Else
                TextBox1.Text = "10000"
            End If
        ElseIf RadioButton4.Checked Then
            If n = 3 Then
                TextBox1.Text = "24000"
            Else
                TextBox1.Text = "20000"
            End If
        ElseIf RadioButton2.Checked Then
            TextBox1.Text = "-999"
        ElseIf RadioButton5.Checked Then
            TextBox1.Text = "-7777"
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus and selection on showing let the first keystroke replace the old text.
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub

End Class

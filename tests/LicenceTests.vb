''' <summary>
''' Form3.Button2 first leaves the settings window, which re-enables Form1. The licence item is then
''' opened and a wrong key is sent with OK. The second reply waits for the error message, records
''' that Dialog4 is still visible, and cancels. The dialog must end with Cancel, and Label21 and
''' LinkLabel2 must stay shown.
''' </summary>
Public Class LicenceTests
    <Fact>
    Public Sub LicenceItem_RefusesWrongKey_CancelKeepsTrial()
        Dim f = Ui.Start()
        lanrero.My.MyProject.Forms.Form3.Button2.PerformClick()
        Dim stayedOpen As Boolean
        Ui.Reply(Of lanrero.Dialog4)(Sub(d)
                                         d.TextBox1.Text = "000000"
                                         d.BeginInvoke(New Action(AddressOf d.OK_Button.PerformClick))
                                     End Sub)
        Ui.Reply(Function(d As Form)
                     If Not Ui.Messages.Contains("ライセンスキーが正しくありません。") Then Return False
                     stayedOpen = d.Visible
                     CType(d, lanrero.Dialog4).Cancel_Button.PerformClick()
                     Return True
                 End Function)
        f.ライセンスキーについてLToolStripMenuItem3.PerformClick()
        Assert.True(stayedOpen)
        Assert.Equal(DialogResult.Cancel, lanrero.My.MyProject.Forms.Dialog4.DialogResult)
        Assert.True(f.Label21.Visible)
        Assert.True(f.LinkLabel2.Visible)
    End Sub
End Class

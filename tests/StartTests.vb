Imports System.IO

''' <summary>
''' Checks that a first start writes markuninfo.txt under the config folder, shows Label21 and
''' LinkLabel2, and opens Form3 with Form1 disabled.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_WritesSettings_ShowsTrialAndSaveFolderForm()
        Dim f = Ui.Start()
        Assert.True(File.Exists(Ui.ConfigDir & "\markuninfo\markuninfo.txt"))
        Assert.True(f.Label21.Visible)
        Assert.True(f.LinkLabel2.Visible)
        Assert.True(lanrero.My.MyProject.Forms.Form3.Visible)
        Assert.False(f.Enabled)
    End Sub
End Class

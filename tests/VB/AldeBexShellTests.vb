<Collection("AldeBex")>
Public Class AldeBexShellTests

    <Fact>
    Public Sub Login_OpensTheMenuOfTheSeededUserAndItsScreens()
        AldeBexUi.Login()
        Dim frmMain As AldeBex.MDIParent1 = AldeBex.My.MyProject.Forms.MDIParent1
        Assert.True(frmMain.Visible)
        Assert.Equal("1", AldeBex.modDeclaration.strUserGroupID)
        Assert.Contains(frmMain.MenuStrip1.Items.Cast(Of System.Windows.Forms.ToolStripItem), Function(i) i.Text.Trim = "Administration")
        Dim frmChild = AldeBexUi.OpenMenu("UserConfig")
        Assert.True(frmChild.Visible)
        Assert.True(frmMain.Controls.OfType(Of System.Windows.Forms.MdiClient).First.Width > 100)
    End Sub
End Class

''' <summary>
''' Shows the main window and checks that its title ends with the three-part assembly version and
''' the release date. Before login, of the buttons on the form and its two frames, only login and
''' cancel are enabled.
''' </summary>
Public Class MainWindowTests
    Inherits UiTest

    <Fact>
    Public Sub StartShowsVersionAndOnlyLoginAndExit()
        Dim loMain As frmMain = Global.auditDB_MsSql.My.Forms.frmMain
        loMain.Show()
        Assert.EndsWith(GetType(frmMain).Assembly.GetName().Version.ToString(3) & " vom " & Global.auditDB_MsSql.My.Resources.ReleaseDate, loMain.Text)
        Dim laEnabled = loMain.Controls.Cast(Of Control)().Concat(loMain.Frame2.Controls.Cast(Of Control)()).Concat(loMain.Frame5.Controls.Cast(Of Control)()) _
            .Where(Function(c) TypeOf c Is Button AndAlso c.Enabled).Select(Function(c) c.Name).OrderBy(Function(n) n)
        Assert.Equal({"btnCancel", "btnLogin"}, laEnabled)
    End Sub
End Class

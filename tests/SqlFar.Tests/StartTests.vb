Imports System.Reflection

Public Class StartTests
    Inherits UiTest

    <Fact>
    Public Sub MyApplicationOpensTheDefaultForm1WithMenuToolbarAndTabs()
        Dim app As Object = SqlFar.My.MyProject.Application
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        ' OnCreateMainForm is protected, so reflection calls it; MainForm must then be the Form1
        ' default instance that UiTest already showed.
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim mainForm As Form = app.GetType().GetProperty("MainForm", flags).GetValue(app, Nothing)

        Assert.Same(Main, mainForm)
        ' Item texts are trimmed, so padding in the menu captions does not matter.
        Assert.Equal({"Sqlfar", "Help/About"}, Main.MenuStrip1.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text.Trim()))
        Assert.Equal(6, Main.ToolStrip1.Items.Count)
        Assert.Equal({"Sqlfar Contents", "View Archive History", "Find Files", "SqlFar Details"}, Main.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
        ' The History window exists from the start: its button shows it.
        Answer(Sub() Press(Main.Button3))
        Assert.True(Window(Of SqlFar.History)().Visible)
        Assert.Empty(Shown)
    End Sub
End Class

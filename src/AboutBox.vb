''' <summary>
''' Names the program and the versions that ProtocolInfo holds.
''' </summary>
Public Class AboutBox

    ''' <summary>
    ''' Each load rebuilds the label from scratch, so the first line assigns and the three after it
    ''' append, in this order.
    ''' </summary>
    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Sqlfar (Sql File Archive)" & vbNewLine & vbNewLine
        Label1.Text += "Sqlfar Version: " & ProtocolInfo.SqlfarVer & vbNewLine
        Label1.Text += "SQLite Version: " & ProtocolInfo.SqliteVer & vbNewLine
        Label1.Text += ".NET Runtime Version: " & ProtocolInfo.NetRuntimeVer
    End Sub

    ''' <summary>
    ''' This closes only this About window, so any others opened from the menu stay open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class

Namespace My

    ''' <summary>
    ''' The program's start: My.Application opens the My.Forms default instance of Form1.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SqlFar.Form1
        End Sub

    End Class

End Namespace

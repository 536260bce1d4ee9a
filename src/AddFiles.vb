''' <summary>
''' Lists the files the user chooses and stores them in the open archive, deflated when "Compress
''' Files" is ticked, through Form1.insert_farray.
''' </summary>
Public Class AddFiles

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ListBox1.Items.AddRange(OpenFileDialog1.FileNames)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim filez(ListBox1.Items.Count - 1) As String
        ListBox1.Items.CopyTo(filez, 0)
        Form1.insert_farray(filez, CheckBox1.Checked)
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class

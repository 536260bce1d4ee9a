''' <summary>
''' The AddFiles window for files dropped on Form1's contents list: the drop handler puts their
''' paths into Listbox1, so the window offers no file choosing of its own.
''' </summary>
Public Class DropForm
    Inherits AddFiles

    Public Sub New()
        Button1.Visible = False
        Me.Text = "Add Dropped Files To This SqlFar"
    End Sub

End Class

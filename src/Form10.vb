''' <summary>
''' Tells the user that a new version exists, naming the program from Form1.ProgramName. It keeps
''' the checkbox state in the registry value DNSM under Form1.HotKey, writing "0" when unchecked.
''' The button only closes the window.
''' </summary>
Public Class Form10
    Private Sub Form10_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = "A new version of " & Form1.ProgramName & " is available. See Help > About for what it offers and to download it."
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' DNSM "1" stops the notice at the next loads.
        My.Computer.Registry.SetValue(Form1.HotKey, "DNSM", If(CheckBox1.Checked, "1", "0"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class

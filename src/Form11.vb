''' <summary>
''' Puts Form1.ProgramName in the about window's title and first button. Through Process.Start, the
''' first button opens the program's web page and the second opens Form1.PurchasePage.
''' </summary>
Public Class Form11
    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "About " & Form1.ProgramName
        Button1.Text = Form1.ProgramName & " Webpage"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Process.Start("http://www.selmemex.example")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Process.Start(Form1.PurchasePage)
    End Sub
End Class

''' <summary>
''' Checks a login against the account file of the typed name, repacking the accounts right after
''' the read whatever the result. On a match it calls Form1.LogginIn, deleteGoogleSheetFile and
''' UpdateDT, then closes.
''' </summary>
Public Class Form6
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("Please enter your user name and password.")
            Exit Sub
        End If
        Form1.OpenZipUsers()
        Dim password As String = Form1.ReadFile(Form1.ProfilesLocation, TextBox1.Text & ".txt")
        Form1.SaveZipUsers()
        If password <> TextBox2.Text Then
            MsgBox("The user name or password is not correct.")
            Exit Sub
        End If
        Form1.LogginIn(TextBox1.Text, True)
        Form1.deleteGoogleSheetFile()
        Form1.UpdateDT()
        Close()
    End Sub
End Class

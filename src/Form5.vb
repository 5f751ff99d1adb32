Imports System.IO

''' <summary>
''' Admin window for the login accounts and the Admin password. Each listing rereads the account
''' files from Form1.ProfilesLocation, so after each add or delete the list mirrors the folder.
''' Adding writes the password as the whole file through Form1.OverwriteFile. The Admin password
''' goes both to Form1.AdminPass for the running program and to the registry value AdminPass under
''' Form1.HotKey.
''' </summary>
Public Class Form5
    ' The accounts are one file each in Form1.ProfilesLocation, "<user>.txt" holding the password,
    ' unpacked from the protected zip while this window is open and packed again when it closes.
    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form1.OpenZipUsers()
        ListUsers()
    End Sub

    Sub ListUsers()
        ListBox1.Items.Clear()
        ' Only .txt files count as accounts, and the extension is dropped for display, so
        ' "ann.txt" shows as ann.
        For Each userFile In Directory.GetFiles(Form1.ProfilesLocation, "*.txt")
            ListBox1.Items.Add(Path.GetFileNameWithoutExtension(userFile))
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("Please enter a user name and a password.")
            Exit Sub
        End If
        Try
            Form1.OverwriteFile(Form1.ProfilesLocation, TextBox1.Text & ".txt", TextBox2.Text)
        Catch ex As Exception
            MsgBox("The user could not be saved: " & ex.Message)
        End Try
        ' The fields are cleared and the list reloaded even when the save failed, so the list
        ' shows only what reached the folder.
        TextBox1.Text = ""
        TextBox2.Text = ""
        ListUsers()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ' The list holds names without the extension, so ".txt" is added back to reach the file.
        Form1.DeleteFile(Form1.ProfilesLocation, ListBox1.SelectedItem & ".txt")
        ListUsers()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TextBox3.Text = "" Then
            MsgBox("Please enter the new Admin password.")
            Exit Sub
        End If
        Form1.AdminPass = TextBox3.Text
        My.Computer.Registry.SetValue(Form1.HotKey, "AdminPass", TextBox3.Text)
        TextBox3.Text = ""
        MsgBox("The Admin password has been changed.")
    End Sub

    Private Sub Form5_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.SaveZipUsers()
    End Sub
End Class

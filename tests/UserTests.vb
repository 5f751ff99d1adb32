' User accounts (Form5), login (Form6) and Form2's help windows.
Public Class UserTests

    ''' <summary>
    ''' The menu item opens an input box for the admin password, which Answering fills from replies.
    ''' </summary>
    Sub CreateManage(ParamArray replies As String())
        Answering(Sub() Form1.CreateManageToolStripMenuItem.PerformClick(), replies)
    End Sub

    Sub AddUser(user As String, password As String)
        ' The reply fills the box with the current admin password and presses OK, which opens
        ' Form5.
        CreateManage(Form1.AdminPass & "|OK")
        Dim accounts = G_Tickets.My.MyProject.Forms.Form5
        accounts.TextBox1.Text = user
        accounts.TextBox2.Text = password
        accounts.Button1.PerformClick()
        ' ListBox1 lists the saved accounts, so the new name must appear there.
        Assert.Contains(user, accounts.ListBox1.Items.Cast(Of String))
        accounts.Close()
    End Sub

    ''' <summary>
    ''' Returns what each box opened by the login click said; an empty list means the login raised
    ''' none.
    ''' </summary>
    Function LogIn(user As String, password As String) As List(Of String)
        Form1.LoginToolStripMenuItem.PerformClick()
        Dim window = G_Tickets.My.MyProject.Forms.Form6
        window.TextBox1.Text = user
        window.TextBox2.Text = password
        ' Given no replies, Answering presses OK on any box that appears.
        Dim said = Answering(Sub() window.Button1.PerformClick())
        ' A successful login can close the window itself, so it is closed here only when still
        ' open.
        If Not window.IsDisposed Then window.Close()
        Return said
    End Function

    <Fact>
    Sub AUserMadeInCreateManageLogsInAndAWrongPasswordIsRefused()
        UI.Run(Sub()
                   UseProfile("Users", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   AddUser("alice", "s3cret")
                   ' After an account is added, the profile zip exists and ProfilesLocation holds
                   ' no loose files.
                   Assert.True(File.Exists(Form1.ProfileZipLocation))
                   Assert.Empty(Directory.GetFiles(Form1.ProfilesLocation))

                   Form1.LogoutToolStripMenuItem.PerformClick()
                   Assert.Equal("Not Logged In", Form1.Label6.Text)
                   ' Logging out empties DT; logging back in reloads the header and the one
                   ' ticket, two rows.
                   Assert.Equal(0, Form1.DT.Rows.Count)
                   ' The password differs from the saved one by a single character, and that is
                   ' enough to be refused with one message.
                   Assert.Equal({"The user name or password is not correct."}, LogIn("alice", "secret"))
                   Assert.False(Form1.LoggedIn)

                   Assert.Empty(LogIn("alice", "s3cret"))
                   Assert.Equal("alice", Form1.Label6.Text)
                   Assert.Equal(2, Form1.DT.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Sub ADeletedUserCannotLogIn()
        UI.Run(Sub()
                   ' Tickets() with no lines gives a sheet with the header only.
                   UseProfile("Deleted", Tickets())
                   AddUser("bob", "pa55")
                   CreateManage(Form1.AdminPass & "|OK")
                   Dim accounts = G_Tickets.My.MyProject.Forms.Form5
                   accounts.ListBox1.SelectedItem = "bob"
                   ' Button2 removes the account selected in ListBox1.
                   accounts.Button2.PerformClick()
                   Assert.DoesNotContain("bob", accounts.ListBox1.Items.Cast(Of String))
                   accounts.Close()
                   Form1.LogoutToolStripMenuItem.PerformClick()
                   Assert.Equal({"The user name or password is not correct."}, LogIn("bob", "pa55"))
               End Sub)
    End Sub

    <Fact>
    Sub CreateManageAsksForTheChangedAdminPassword()
        UI.Run(Sub()
                   Start()
                   CreateManage(Form1.AdminPass & "|OK")
                   Dim accounts = G_Tickets.My.MyProject.Forms.Form5
                   accounts.TextBox3.Text = "n3w-pass"
                   ' Button3 saves TextBox3 as the admin password; Pull_Reg below reads it back
                   ' into AdminPass.
                   Answering(Sub() accounts.Button3.PerformClick())
                   accounts.Close()
                   Form1.Pull_Reg()
                   Assert.Equal("n3w-pass", Form1.AdminPass)

                   ' After the change, PASSWORD no longer opens Form5, while the new password
                   ' does.
                   CreateManage("PASSWORD|OK")
                   Assert.Empty(Application.OpenForms.OfType(Of Form5))
                   CreateManage("n3w-pass|OK")
                   accounts = Application.OpenForms.OfType(Of Form5).Single()
                   ' The password is set back to PASSWORD, which was refused above, so the saved
                   ' setting does not keep the value this test chose.
                   accounts.TextBox3.Text = "PASSWORD"
                   Answering(Sub() accounts.Button3.PerformClick())
                   accounts.Close()
               End Sub)
    End Sub

    <Fact>
    Sub Form2sHelpButtonsOpenTheirWindows()
        UI.Run(Sub()
                   UseProfile("Help", Tickets())
                   Form1.EditGTicketsProfileToolStripMenuItem.PerformClick()
                   Dim settings = G_Tickets.My.MyProject.Forms.Form2
                   ' Each help button opens its own window; the labels show addresses with
                   ' placeholders such as SCRIPT_ID and SHEET_ID.
                   settings.Button3.PerformClick()
                   settings.Button2.PerformClick()
                   settings.Button7.PerformClick()
                   Assert.Contains("/macros/s/SCRIPT_ID/exec", G_Tickets.My.MyProject.Forms.Form3.Label1.Text)
                   Assert.Contains("/spreadsheets/d/SHEET_ID/edit?usp=sharing", G_Tickets.My.MyProject.Forms.Form4.Label1.Text)
                   Assert.Contains("/viewform", G_Tickets.My.MyProject.Forms.Form7.Label1.Text)
                   For Each help As Form In {G_Tickets.My.MyProject.Forms.Form3, G_Tickets.My.MyProject.Forms.Form4, G_Tickets.My.MyProject.Forms.Form7}
                       ' All three help windows stay open until they are closed here.
                       Assert.True(help.Visible)
                       help.Close()
                   Next
                   settings.Close()
               End Sub)
    End Sub
End Class

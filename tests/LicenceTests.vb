' The trial and licence checks stay in force: the stand-in licence server refuses every key.
Public Class LicenceTests

    <Fact>
    Sub TheLoadsValidationEndsInTrialMode()
        UI.Run(Sub()
                   Start()
                   Form1.Pullfrommeshlstl()
                   Form1.Set_Reg_default()
                   Form1.Pull_Reg()
                   Form1.Validate_license_Number()
                   Form1.Validate_license_Number_NOCONNECT()
                   ' The check follows both validation calls, so it holds whichever of the two
                   ' sets the flag.
                   Assert.True(Form1.BobMarlies)
                   Form1.NameChecker()
                   Assert.Equal("G-Tickets v1.0.0 - TRIAL MODE", Form1.Text)
                   Form1.MarleyWindow()
                   ' Closing disposes Form9's default instance, so a later read of
                   ' My.MyProject.Forms.Form9 creates a new one.
                   Assert.True(G_Tickets.My.MyProject.Forms.Form9.Visible)
                   G_Tickets.My.MyProject.Forms.Form9.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' A stored key that the server does not know must give exactly one not-found message and fall
    ''' back to trial, after which Comp_Lc_Nm yields "TTRRIIAALL".
    ''' </summary>
    <Fact>
    Sub AKeyTheServerDoesNotKnowFallsBackToTrial()
        UI.Run(Sub()
                   Start()
                   ' Starting from False makes the later True prove that the refused validation
                   ' set the flag.
                   Form1.BobMarlies = False
                   Form1.Save_L_File_Reg("GTP1QWERTY")
                   Dim said = Answering(Sub() Form1.Validate_license_Number())
                   Form1.Set_Reg_L_Files_T()
                   Assert.StartsWith("Your license number of GTP1QWERTY was not found in our online database.", Assert.Single(said))
                   Assert.True(Form1.BobMarlies)
                   Assert.Equal("TTRRIIAALL", Form1.Comp_Lc_Nm())
               End Sub)
    End Sub

    <Fact>
    Sub TheAboutBoxShowsTheVersionAfterAskingTheServer()
        UI.Run(Sub()
                   Start()
                   Form1.AboutToolStripMenuItem1.PerformClick()
                   Dim about = G_Tickets.My.MyProject.Forms.Form11
                   Assert.Contains("Your current version is G-Tickets v1.0.0.", about.Label1.Text)
                   Assert.Contains("You are currently updated to the latest version of G-Tickets.", about.Label1.Text)
                   Assert.Equal("G-Tickets Webpage", about.Button1.Text)
                   Assert.False(G_Tickets.My.MyProject.Forms.Form12.Visible)
                   about.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' For a trial user Form9 opens with the evaluation text, and Button3 and Button4 each answer
    ''' with a single trial-version message.
    ''' </summary>
    <Fact>
    Sub TheActivationWindowTellsATrialUserSo()
        UI.Run(Sub()
                   Start()
                   Form1.ActivationToolStripMenuItem.PerformClick()
                   Dim activation = G_Tickets.My.MyProject.Forms.Form9
                   Assert.StartsWith("Thank you for evaluating the G-Tickets trial.", activation.Label1.Text)
                   Dim viewed = Answering(Sub() activation.Button3.PerformClick())
                   Dim deactivated = Answering(Sub() activation.Button4.PerformClick())
                   Assert.StartsWith("You are currently using the Trial version of this software.", Assert.Single(viewed))
                   Assert.StartsWith("You are currently using the Trial version of this software.", Assert.Single(deactivated))
                   activation.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The two keys differ only in their first letters. The "GT" key gets the not-found message and
    ''' the "ZZ" key gets the exact another-version message, and the licence stays at trial.
    ''' </summary>
    <Fact>
    Sub ActivateRefusesKeysTheServerDoesNotKnowOrOfAnotherProduct()
        UI.Run(Sub()
                   Start()
                   Form1.ActivationToolStripMenuItem.PerformClick()
                   Dim activation = G_Tickets.My.MyProject.Forms.Form9
                   activation.TextBox1.Text = "GTA1Z-Q9X7K"
                   Dim unknown = Answering(Sub() activation.Button2.PerformClick())
                   activation.TextBox1.Text = "ZZA1Z-Q9X7K"
                   Dim other = Answering(Sub() activation.Button2.PerformClick())
                   ' The window is closed before the assertions, so a failing one still leaves no
                   ' Form9 open.
                   activation.Close()
                   Assert.StartsWith("The license you entered was not found in our database.", Assert.Single(unknown))
                   Assert.Equal("The license number you entered is for another version of this software.", Assert.Single(other))
                   Assert.Equal("TTRRIIAALL", Form1.Comp_Lc_Nm())
               End Sub)
    End Sub

    ''' <summary>
    ''' Each checkbox change writes DNSM at once. Registry.GetValue reads it back here and needs the
    ''' full key name with its root hive, as SetValue does.
    ''' </summary>
    <Fact>
    Sub TheUpdateNoticeStopsWhenAsked()
        UI.Run(Sub()
                   Start()
                   Dim notice = G_Tickets.My.MyProject.Forms.Form10
                   notice.Show()
                   notice.CheckBox1.Checked = True
                   Assert.Equal("1", Microsoft.Win32.Registry.GetValue(Form1.HotKey, "DNSM", Nothing))
                   notice.CheckBox1.Checked = False
                   Assert.Equal("0", Microsoft.Win32.Registry.GetValue(Form1.HotKey, "DNSM", Nothing))
                   ' Closing a shown, non-modal form disposes it, which IsDisposed confirms.
                   notice.Button1.PerformClick()
                   Assert.True(notice.IsDisposed)
               End Sub)
    End Sub

    ''' <summary>
    ''' With BobMarlies True, each of the four profile items only shows the lock message, four in
    ''' all. The profile must remain and no copy of it may appear.
    ''' </summary>
    <Fact>
    Sub TrialModeLocksTheProfileFeatures()
        UI.Run(Sub()
                   UseProfile("Locked", Tickets())
                   Form1.BobMarlies = True
                   Dim said = Answering(Sub()
                                            Form1.UpdateProfileToolStripMenuItem.PerformClick()
                                            Form1.DuplicateGTicketsProfileToolStripMenuItem.PerformClick()
                                            Form1.DeleteGTicketsProfileToolStripMenuItem.PerformClick()
                                            Form1.LoadSettingsFromFileToolStripMenuItem.PerformClick()
                                        End Sub)
                   Assert.Equal(Enumerable.Repeat("This feature is locked in trial mode.", 4), said)
                   Assert.True(Directory.Exists(Form1.GoogleSettingsSource & "Locked"))
                   Assert.False(Directory.Exists(Form1.GoogleSettingsSource & "Locked Copy"))
               End Sub)
    End Sub
End Class

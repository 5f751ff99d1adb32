Imports System.IO.Compression

' Profiles, settings and their backups, through the menus of the main window and Form2.
Public Class ProfileTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test builds this one-ticket sheet afresh
    ''' before passing it to UseProfile.
    ''' </summary>
    ReadOnly Sheet As String = Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark")

    ''' <summary>
    ''' Each setting is a file named after it in the profile's folder: Setting("Created",
    ''' "SEA_Port") reads SEA_Port.txt in the folder Created under Form1.GoogleSettingsSource.
    ''' </summary>
    Function Setting(profile As String, name As String) As String
        Return File.ReadAllText(Path.Combine(Form1.GoogleSettingsSource, profile, name & ".txt"))
    End Function

    ''' <summary>
    ''' A new zip path under the temp folder, not yet created, so tests do not share a backup file.
    ''' </summary>
    Function NewZipPath() As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".zip")
    End Function

    ''' <summary>
    ''' For a new profile Form2 opens blank; the name goes in TextBox13, the sheet link in TextBox1
    ''' and the port in TextBox7. Saving disposes Form2, writes each field to its setting file and
    ''' adds the name to the first column of Form1.DTp.
    ''' </summary>
    <Fact>
    Sub UpdateProfileCreatesAProfileFromForm2()
        UI.Run(Sub()
                   UseProfile("Old", Sheet)
                   Form1.UpdateProfileToolStripMenuItem.PerformClick()
                   Dim settings = G_Tickets.My.MyProject.Forms.Form2
                   Assert.Equal("", settings.TextBox1.Text)
                   settings.TextBox13.Text = "Created"
                   settings.TextBox1.Text = G_Tickets.My.MySettings.Default.GoogleSheetsAddress & "Created/edit?usp=sharing"
                   ' Layout check: the port box and TextBox8 must not overlap.
                   Assert.False(settings.TextBox7.Bounds.IntersectsWith(settings.TextBox8.Bounds))
                   settings.TextBox7.Text = "2525"
                   settings.Button1.PerformClick()
                   Assert.True(settings.IsDisposed)
                   Assert.Equal(G_Tickets.My.MySettings.Default.GoogleSheetsAddress & "Created/edit?usp=sharing", Setting("Created", "GoogleSheetURL"))
                   Assert.Equal("2525", Setting("Created", "SEA_Port"))
                   ' Admin Email 1 is saved too, although the test never typed it.
                   Assert.Equal("admin1@school.example", Setting("Created", "Admin Email 1"))
                   Assert.Contains("Created", Form1.DTp.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
               End Sub)
    End Sub

    ''' <summary>
    ''' A first edit saves in place. A second edit renames the profile to "Edited", so the old
    ''' folder goes while SEA_FromName keeps "IT Team" and GoogleSheetURL still names the sheet
    ''' Edit: renaming leaves the link alone.
    ''' </summary>
    <Fact>
    Sub EditProfileRenamesItAndRewritesItsSettings()
        UI.Run(Sub()
                   UseProfile("Edit", Sheet)
                   Form1.EditGTicketsProfileToolStripMenuItem.PerformClick()
                   Dim settings = G_Tickets.My.MyProject.Forms.Form2
                   Assert.Equal("Help Desk", settings.TextBox6.Text)
                   settings.TextBox6.Text = "IT Team"
                   settings.Button1.PerformClick()
                   Assert.Equal("IT Team", Setting("Edit", "SEA_FromName"))

                   ' Saving disposed the first Form2, so the profile is selected again and the
                   ' menu item opens a new default instance.
                   SelectProfile("Edit")
                   Form1.EditGTicketsProfileToolStripMenuItem.PerformClick()
                   settings = G_Tickets.My.MyProject.Forms.Form2
                   settings.TextBox13.Text = "Edited"
                   settings.Button1.PerformClick()
                   Assert.False(Directory.Exists(Form1.GoogleSettingsSource & "Edit"))
                   Assert.Equal("IT Team", Setting("Edited", "SEA_FromName"))
                   Assert.Equal(G_Tickets.My.MySettings.Default.GoogleSheetsAddress & "Edit/edit?usp=sharing", Setting("Edited", "GoogleSheetURL"))
               End Sub)
    End Sub

    ''' <summary>
    ''' Duplicating twice numbers the copies: the first is "Dup Copy", the second "Dup Copy 2", and
    ''' each carries the original's settings.
    ''' </summary>
    <Fact>
    Sub DuplicateCopiesTheProfileUnderANewName()
        UI.Run(Sub()
                   UseProfile("Dup", Sheet)
                   Form1.DuplicateGTicketsProfileToolStripMenuItem.PerformClick()
                   SelectProfile("Dup")
                   Form1.DuplicateGTicketsProfileToolStripMenuItem.PerformClick()
                   Assert.Equal("Help Desk", Setting("Dup Copy", "SEA_FromName"))
                   Assert.Equal("Help Desk", Setting("Dup Copy 2", "SEA_FromName"))
                   Assert.Contains("Dup Copy 2", Form1.DTp.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
               End Sub)
    End Sub

    ''' <summary>
    ''' The answers go to the prompts in order. "No" after the single question keeps the folder.
    ''' "Yes" then "OK" deletes it and removes it from Form1.DTp, and the second text is the success
    ''' notice.
    ''' </summary>
    <Fact>
    Sub DeleteProfileAsksAndDeletesOnlyOnYes()
        UI.Run(Sub()
                   UseProfile("Gone", Sheet)
                   Dim said = Answering(Sub() Form1.DeleteGTicketsProfileToolStripMenuItem.PerformClick(), "No")
                   Assert.Equal({"Are you sure you want to delete the Profile: Gone?"}, said)
                   Assert.True(Directory.Exists(Form1.GoogleSettingsSource & "Gone"))
                   SelectProfile("Gone")
                   said = Answering(Sub() Form1.DeleteGTicketsProfileToolStripMenuItem.PerformClick(), "Yes", "OK")
                   Assert.Equal("Profile deleted successfully.", said(1))
                   Assert.False(Directory.Exists(Form1.GoogleSettingsSource & "Gone"))
                   Assert.DoesNotContain("Gone", Form1.DTp.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
               End Sub)
    End Sub

    ''' <summary>
    ''' The answer "path|Save" picks the save target, and the zip must hold an entry that starts
    ''' with the profile name and ends in SEA_FromName.txt.
    ''' </summary>
    <Fact>
    Sub BackupProfileZipsItsFolder()
        UI.Run(Sub()
                   UseProfile("Keep", Sheet)
                   Dim zipPath = NewZipPath()
                   Dim said = Answering(Sub() Form1.BackupGTicketsProfileToolStripMenuItem.PerformClick(), zipPath & "|Save", "OK")
                   Assert.Equal("Settings have been successfully saved.", said(1))
                   Using zip = ZipFile.OpenRead(zipPath)
                       Assert.Contains(zip.Entries, Function(entry) entry.FullName.EndsWith("SEA_FromName.txt") AndAlso entry.FullName.StartsWith("Keep"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Declining keeps the port of the test mail server, Mail.Port. Accepting writes "25" and an
    ''' empty sheet link to the files and also sets Form1.SEA_Port to "25".
    ''' </summary>
    <Fact>
    Sub ResetDefaultsResetsTheProfileOnlyOnYes()
        UI.Run(Sub()
                   UseProfile("Reset", Sheet)
                   Answering(Sub() Form1.ResetDefaultsToolStripMenuItem.PerformClick(), "No")
                   Assert.Equal(CStr(Mail.Port), Setting("Reset", "SEA_Port"))
                   Answering(Sub() Form1.ResetDefaultsToolStripMenuItem.PerformClick(), "Yes")
                   Assert.Equal("25", Setting("Reset", "SEA_Port"))
                   Assert.Equal("", Setting("Reset", "GoogleSheetURL"))
                   Assert.Equal("25", Form1.SEA_Port)
               End Sub)
    End Sub

    ''' <summary>
    ''' Loading replaces the settings folder from the zip rather than merging: SEA_FromName comes
    ''' back as "Help Desk", and the folder Later, made after the backup, disappears.
    ''' </summary>
    <Fact>
    Sub LoadSettingsFromFileRestoresABackup()
        UI.Run(Sub()
                   UseProfile("Saved", Sheet)
                   Dim zipPath = NewZipPath()
                   Dim said = Answering(Sub() Form1.BackupSettingsToolStripMenuItem.PerformClick(), zipPath & "|Save", "OK")
                   Assert.Equal("Settings have been successfully saved.", said(1))
                   File.WriteAllText(Path.Combine(Form1.GoogleSettingsSource, "Saved", "SEA_FromName.txt"), "Changed")
                   Directory.CreateDirectory(Form1.GoogleSettingsSource & "Later")
                   said = Answering(Sub() Form1.LoadSettingsFromFileToolStripMenuItem.PerformClick(), zipPath & "|Open", "OK")
                   Assert.Equal("Zip file successfully extracted to the target directory.", said(1))
                   Assert.Equal("Help Desk", Setting("Saved", "SEA_FromName"))
                   Assert.False(Directory.Exists(Form1.GoogleSettingsSource & "Later"))

                   ' A file that is not a zip gives the error notice and leaves the current
                   ' settings as they were.
                   Dim notAZip = NewZipPath()
                   File.WriteAllText(notAZip, "not a zip")
                   said = Answering(Sub() Form1.LoadSettingsFromFileToolStripMenuItem.PerformClick(), notAZip & "|Open", "OK")
                   Assert.StartsWith("An error occurred while extracting the zip file", said(1))
                   Assert.Equal("Help Desk", Setting("Saved", "SEA_FromName"))
               End Sub)
    End Sub

    <Fact>
    Sub SendTestEmailReachesTheMailServer()
        UI.Run(Sub()
                   UseProfile("Test", Sheet)
                   Form1.EditGTicketsProfileToolStripMenuItem.PerformClick()
                   G_Tickets.My.MyProject.Forms.Form2.Button5.PerformClick()
                   G_Tickets.My.MyProject.Forms.Form2.Close()
                   Dim message = Assert.Single(Mail.Received)
                   Assert.Equal({"admin2@school.example"}, message.Recipients)
                   Assert.Contains("Subject: This is a test email from G-Tickets", message.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' The saved QR image must be square, with a width that is a multiple of 20.
    ''' </summary>
    <Fact>
    Sub CreateQRCodeSavesTheFormLinkAsAnImage()
        UI.Run(Sub()
                   UseProfile("QR", Sheet)
                   Dim target = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".jpg")
                   Answering(Sub() Form1.CreateQRCodeToolStripMenuItem.PerformClick(), target & "|Save")
                   Using image = Drawing.Image.FromFile(target)
                       Assert.Equal(image.Width, image.Height)
                       Assert.Equal(0, image.Width Mod 20)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Show QR writes QR.jpg into the profile's folder. On Unix a path joined with "\" would become
    ''' a single file name in the settings root, and the check rules that out. The backup afterwards
    ''' must still succeed with the image in place.
    ''' </summary>
    <Fact>
    Sub ShowQRCodeWritesItIntoTheProfileFolderAndBackupThenSucceeds()
        UI.Run(Sub()
                   UseProfile("Shown", Sheet)
                   Answering(Sub() Form1.ShowQRCodeToolStripMenuItem.PerformClick())
                   Using image = Drawing.Image.FromFile(Path.Combine(Form1.GoogleSettingsSource, "Shown", "QR.jpg"))
                       Assert.Equal(image.Width, image.Height)
                   End Using
                   Assert.DoesNotContain(Directory.GetFiles(Form1.GoogleSettingsSource), Function(name) name.Contains("\"))
                   Dim said = Answering(Sub() Form1.BackupSettingsToolStripMenuItem.PerformClick(), NewZipPath() & "|Save", "OK")
                   Assert.Equal("Settings have been successfully saved.", said(1))
               End Sub)
    End Sub

    ''' <summary>
    ''' The sheet is downloaded to the chosen file and must equal, line for line, the profile's
    ''' sheet as SheetLines gives it.
    ''' </summary>
    <Fact>
    Sub SaveCurrentTicketSheetDownloadsItWhereChosen()
        UI.Run(Sub()
                   UseProfile("Copy", Sheet)
                   Dim target = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
                   Answering(Sub() Form1.SaveCurrentTicketSheetToolStripMenuItem.PerformClick(), target & "|Save")
                   Assert.Equal(SheetLines("Copy"), File.ReadAllLines(target))
               End Sub)
    End Sub
End Class

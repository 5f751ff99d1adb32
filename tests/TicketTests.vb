' The main window's ticket jobs, through Form1's own handlers, against the stand-ins.
Public Class TicketTests

    <Fact>
    Sub ProfilesLoadTheirOwnTicketsAndHideCompletedOnesUnlessAsked()
        UI.Run(Sub()
                   ' The Replace widens the header by three status columns, so the first ticket is
                   ' completed with a date and a note, and the second leaves them empty.
                   UseProfile("Done", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark,Completed,02/12/2026 09:00:00,Lamp replaced",
                                              "12/02/2026 10:40,bob@school.example,Bob Ray,Printer out of toner,,,").Replace(Header, Header & ",Completed,DateCompleted,Notes"))
                   ' The header line is loaded as row 0, so two tickets give three rows.
                   Assert.Equal(3, Form1.DT.Rows.Count)
                   ' Row 1 holds the completed ticket, hidden while CheckBox1 is clear; checking
                   ' the box shows it again.
                   Assert.False(Form1.DataGridView1.Rows(1).Visible)
                   Assert.True(Form1.DataGridView1.Rows(2).Visible)
                   Form1.CheckBox1.Checked = True
                   Assert.True(Form1.DataGridView1.Rows(1).Visible)

                   ' The sample sheet, which has no status columns yet, after a sheet that has them.
                   UseProfile("Fresh", File.ReadAllText("sample.csv"))
                   ' In the sample sheet the problem text is in column 4, one column further right
                   ' than in the sheets Tickets builds.
                   Assert.Equal("Projector shows no picture, lamp blinks", Form1.DT.Rows(1)(4))
                   ' The sample's six columns end with Priority, so the added Completed column
                   ' lands at index 6 and the widened header is written back to the sheet.
                   Assert.Equal(6, Form1.CompleteColumnNumber)
                   Assert.EndsWith(",Priority,Completed,DateCompleted,Notes", SheetLines("Fresh")(0))

                   ' Completed tickets hidden while a sheet without status columns is read.
                   Form1.CheckBox1.Checked = True
                   ' Both the served sheet and the local copy are reset to the sample, so the
                   ' reload starts again from a sheet without status columns, this time with
                   ' completed tickets shown.
                   File.Copy("sample.csv", Path.Combine(Sheets, "Fresh.csv"), True)
                   File.Copy("sample.csv", Form1.GoogleSheetDownloadLocation & "Fresh.csv", True)
                   Form1.updateSaveSettingsLocation()
                   Form1.CheckBox1.Checked = False
                   ' The header row holds the column names, so Completed appears in column 6 even
                   ' after that reload.
                   Assert.Equal("Completed", Form1.DT.Rows(0)(6))
               End Sub)
    End Sub

    <Fact>
    Sub SelectingATicketShowsItsAnswersAndStatus()
        UI.Run(Sub()
                   UseProfile("Select", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark,Completed,02/12/2026 09:00:00,Lamp replaced").Replace(Header, Header & ",Completed,DateCompleted,Notes"))
                   Form1.CheckBox1.Checked = True
                   ' CheckBox1 is checked just above, which keeps the completed ticket in row 1
                   ' visible and selectable.
                   SelectCell(1, 0)
                   Assert.Contains("Lamp replaced", Form1.Label4.Text)
                   Assert.Contains("Date Completed: 02/12/2026 09:00:00", Form1.Label4.Text)
                   ' For a completed ticket Button1 becomes the undo action.
                   Assert.Equal("Undo Completion", Form1.Button1.Text)
                   ' DT2 gets one row per header column, seven here, each shown as a row of
                   ' DataGridView2 with the ticket's answer.
                   Assert.Equal({"Timestamp", "Email Address", "Your Name", "Describe the problem", "Completed", "DateCompleted", "Notes"},
                                Form1.DT2.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
                   Assert.Equal(7, Form1.DataGridView2.Rows.Count)
                   ' Row 0 is the header line, so selecting it disables Button1.
                   SelectCell(0, 0)
                   Assert.False(Form1.Button1.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub SubmitCompletionMarksTheRowAndMailsTheSubmitterWithTheNote()
        UI.Run(Sub()
                   UseProfile("Submit", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark", "12/02/2026 10:40,bob@school.example,Bob Ray,Printer out of toner"))
                   ' Row 2 is the second ticket, since row 0 is the header.
                   SelectCell(2, 0)
                   Form1.TextBox1.Text = "New toner fitted"
                   ' With CheckBox5 and CheckBox6 checked, the completion below is expected to
                   ' mail the submitter and include the note.
                   Form1.CheckBox5.Checked = True
                   Form1.CheckBox6.Checked = True
                   Raise(Form1.Button1, "OnClick")
                   ' Splitting on commas works here because no field in this row holds a comma;
                   ' indexes 4 to 6 are the status columns the load added.
                   Dim row As String() = SheetLines("Submit")(2).Split(","c)
                   Assert.Equal("Completed", row(4))
                   Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d$", row(5))
                   ' The note gets " - Completed by " and the logged-in user, "tester" as
                   ' UseProfile logs in.
                   Assert.Equal("New toner fitted - Completed by tester", row(6))
                   ' UseProfile cleared Received, so the single message must come from this
                   ' completion.
                   Dim message = Assert.Single(Mail.Received)
                   Assert.Equal({"bob@school.example"}, message.Recipients)
                   Assert.Contains("Subject: Your ticket is done", message.Text)
                   Assert.Contains("New toner fitted", message.Text)
                   Assert.Equal("", Form1.TextBox1.Text)

                   ' Pressed again on the completed row, shown now, it undoes the completion.
                   Form1.CheckBox1.Checked = True
                   SelectCell(2, 0)
                   Raise(Form1.Button1, "OnClick")
                   Assert.Equal("", SheetLines("Submit")(2).Split(","c)(4))

                   ' The progress window also takes its reports from another thread.
                   Dim progress = G_Tickets.My.MyProject.Forms.Form8
                   progress.Show()
                   ' With cross-thread checks on, PerUp running on a pool thread throws if it
                   ' touches the window's controls directly; Pump keeps the message loop running
                   ' so any call sent back to this thread is served.
                   Control.CheckForIllegalCrossThreadCalls = True
                   Dim report = Threading.Tasks.Task.Run(Sub() progress.PerUp(50))
                   Pump(Function() report.IsCompleted)
                   Control.CheckForIllegalCrossThreadCalls = False
                   ' Wait rethrows any exception PerUp raised on the pool thread, and the checks
                   ' are off again by then.
                   report.Wait()
                   progress.Close()
               End Sub)
    End Sub

    <Fact>
    Sub CompletionMailsOnlyTheCheckedAdmins()
        UI.Run(Sub()
                   UseProfile("Admins", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   SelectCell(1, 0)
                   Form1.CheckBox9.Checked = True
                   ' With these two boxes checked, the one message goes only to the third admin
                   ' address in UseProfile's settings.
                   Form1.CheckBox4.Checked = True
                   Raise(Form1.Button1, "OnClick")
                   Dim message = Assert.Single(Mail.Received)
                   Assert.Equal({"admin3@school.example"}, message.Recipients)
                   ' The admin mail names the profile and carries the ticket's problem text.
                   Assert.Contains("Completed ticket on G-Tickets Admins's profile.", message.Text)
                   Assert.Contains("Projector is dark", message.Text)
               End Sub)
    End Sub

    <Fact>
    Sub AddNoteReplacesTheNotesCell()
        UI.Run(Sub()
                   UseProfile("Note", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   SelectCell(1, 0)
                   ' The ampersand checks that the note reaches both the sheet cell and DT
                   ' unchanged.
                   Form1.TextBox1.Text = "Ordered a lamp & cable"
                   Raise(Form1.Button2, "OnClick")
                   ' Index 6 is the Notes column the load appended to the four-column sheet.
                   Assert.Equal("Ordered a lamp & cable", SheetLines("Note")(1).Split(","c)(6))
                   Assert.Equal("Ordered a lamp & cable", Form1.DT.Rows(1)(6))
               End Sub)
    End Sub

    <Fact>
    Sub ElevateNotesTheRowAndMailsTheCheckedAdmin()
        UI.Run(Sub()
                   UseProfile("Elevate", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   SelectCell(1, 0)
                   Form1.TextBox1.Text = "Needs a new projector"
                   Form1.CheckBox3.Checked = True
                   Raise(Form1.Button3, "OnClick")
                   ' The note text holds commas, so its field starts with a quote; only its start
                   ' is checked, because the text ends with the current date.
                   Assert.Contains(",""Needs a new projector - Note elevated to admin - sent to admin2@school.example,  on date of ", SheetLines("Elevate")(1))
                   Dim message = Assert.Single(Mail.Received)
                   Assert.Equal({"admin2@school.example"}, message.Recipients)
                   ' The subject joins the logged-in user and the note.
                   Assert.Contains("Subject: Elevation of Support - tester - Needs a new projector", message.Text)
                   Assert.Contains("Projector is dark", message.Text)
               End Sub)
    End Sub

    <Fact>
    Sub SetCellWritesTheNoteIntoTheCurrentCellAndClearCellEmptiesIt()
        UI.Run(Sub()
                   UseProfile("Cells", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   ' Button5 writes TextBox1 into whichever cell is current, column 2 here;
                   ' Button4 then empties column 3 of the same row.
                   SelectCell(1, 2)
                   Form1.TextBox1.Text = "Ann Lee-Smith"
                   Raise(Form1.Button5, "OnClick")
                   Assert.Equal("Ann Lee-Smith", SheetLines("Cells")(1).Split(","c)(2))
                   SelectCell(1, 3)
                   Raise(Form1.Button4, "OnClick")
                   Assert.Equal("", SheetLines("Cells")(1).Split(","c)(3))
               End Sub)
    End Sub

    <Fact>
    Sub TheTimerDownloadsAGrownSheetAndChimes()
        UI.Run(Sub()
                   UseProfile("Timer", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   ' With CheckBox7 checked, the timer downloads the sheet and finds the line
                   ' appended below.
                   Form1.CheckBox7.Checked = True
                   File.AppendAllText(Path.Combine(Sheets, "Timer.csv"), vbCrLf & "12/04/2026 09:00,dan@school.example,Dan Oz,Mouse is broken,,,")
                   Dim played As New StringWriter()
                   Dim standardOutput = Console.Out
                   ' The chime is seen through console output naming the wav file under the
                   ' startup path; standard output is put back before the asserts run.
                   Console.SetOut(played)
                   ' Tick waits at most ten seconds for the third row; the asserts below fail if
                   ' it never arrives.
                   Tick(Function() Form1.DT.Rows.Count = 3)
                   Console.SetOut(standardOutput)
                   Assert.Equal("Mouse is broken", Form1.DT.Rows(2)(3))
                   Assert.Contains("played " & Application.StartupPath & "\mixkit-uplifting-bells-notification-938.wav", played.ToString())

                   ' A row removed from the sheet, which shrinks it.
                   File.WriteAllLines(Path.Combine(Sheets, "Timer.csv"), SheetLines("Timer").Take(2))
                   Tick(Function() Form1.DT.Rows.Count = 2)
                   Assert.Equal(2, Form1.DT.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Sub RefreshAllProfilesDownloadsTheOthersAndKeepsTheCurrentTickets()
        UI.Run(Sub()
                   UseProfile("Other", Tickets("12/01/2026 08:15,ann@school.example,Ann Lee,Projector is dark"))
                   UseProfile("Current", Tickets("12/02/2026 10:40,bob@school.example,Bob Ray,Printer out of toner"))
                   ' With CheckBox8 checked, the timer also refreshes the profile that is not
                   ' selected, writing its grown sheet to its local copy.
                   Form1.CheckBox8.Checked = True
                   File.AppendAllText(Path.Combine(Sheets, "Other.csv"), vbCrLf & "12/04/2026 09:00,dan@school.example,Dan Oz,Mouse is broken,,,")
                   Dim otherLocal = Path.Combine(Form1.GoogleSheetDownloadLocation, "Other.csv")
                   Tick(Function() File.ReadAllText(otherLocal).Contains("Mouse is broken"))
                   Assert.Contains("Mouse is broken", File.ReadAllText(otherLocal))
                   ' The refresh leaves the selected profile and its own two rows untouched.
                   Assert.Equal("Current", Form1.GoogleSettingsProfile)
                   Assert.Equal(2, Form1.DT.Rows.Count)
                   Assert.Equal("Printer out of toner", Form1.DT.Rows(1)(3))
               End Sub)
    End Sub

    <Fact>
    Sub TheTrackBarSetsTheFontSize()
        UI.Run(Sub()
                   Start()
                   Form1.TrackBar1.Value = 16
                   Raise(Form1.TrackBar1, "OnScroll")
                   Assert.Equal(16, Form1.Label4.Font.Size)
                   Assert.Equal(16, Form1.DataGridView2.DefaultCellStyle.Font.Size)
                   ' The row height is twice the chosen font size: 16 gives 32.
                   Assert.Equal(32, Form1.DataGridView2.RowTemplate.Height)
               End Sub)
    End Sub

    <Fact>
    Sub InTrialOnlyTheFirstFiveRowsShowTheirAnswers()
        UI.Run(Sub()
                   ' Six tickets numbered 1 to 6, so grid row i holds ticket i, below the header
                   ' in row 0.
                   UseProfile("Trial", Tickets(Enumerable.Range(1, 6).Select(Function(i) "12/0" & i & "/2026 08:15,user" & i & "@school.example,User " & i & ",Problem " & i).ToArray()))
                   ' BobMarlies is set after UseProfile has cleared it; checking CheckBox1 then
                   ' redraws the rows.
                   Form1.BobMarlies = True
                   Form1.CheckBox1.Checked = True
                   Assert.Equal("Problem 4", Form1.DataGridView1.Rows(4).Cells(3).Value)
                   ' The fifth ticket's answer cell shows TRIAL while its timestamp in column 0
                   ' stays readable.
                   Assert.Equal("TRIAL", Form1.DataGridView1.Rows(5).Cells(3).Value)
                   Assert.Equal("12/05/2026 08:15", Form1.DataGridView1.Rows(5).Cells(0).Value)
               End Sub)
    End Sub
End Class

' Manages the main form's ticket list. It loads a delimited sheet file into the shared DT table
' through the Jet text driver and shows it in DataGridView1. It writes changes back by requesting
' GoogleSheetChangeCompleteURL followed by "row;column;value". Completing, noting or elevating a
' ticket sends these requests, emails the ticket's own addresses and the checked admin addresses
' over SMTP, then deletes the local sheet and rebuilds DT. LoadCsvToDataTable sets
' CompleteColumnNumber and the two columns after it, which the later reads and writes depend on,
' so it must run first. Helpers for local files, zipped settings backups and extracting a
' password-protected profile archive follow.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Drawing.Drawing2D
Imports System.Web
Imports System.IO.Compression
Imports System.Net.Mail


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills dataTable from the sheet, makes sure the three status columns exist, binds the table
    ''' to DataGridView1 and hides completed rows unless CheckBox1 is checked. With HDR=No the
    ''' sheet's header line becomes data row 0, so the code treats row 0 as headers and real tickets
    ''' start at index 1.
    ''' </summary>
    Sub LoadCsvToDataTable(ByVal filePath As String, ByVal dataTable As DataTable)
        If LoggedIn = False Then
            Exit Sub
        End If
        'Read in from CSV

        DataGridView1.DataSource = Nothing
        ' Clearing the columns as well as the rows lets a reload with a different column count
        ' build a fresh schema.
        dataTable.Clear()
        dataTable.Columns.Clear()

        Dim myPath As String = GoogleSheetDownloadLocation
        ' The Jet text driver treats the folder as the database and the file name as the table,
        ' which is why GoogleSheetName goes in the select statement.
        Dim myConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & myPath & ";Extended Properties=""text;HDR=No;FMT=Delimited"";"
        Using myDataAdapter = New OleDbDataAdapter("select * from [" & GoogleSheetName & "]", myConnection)
            myDataAdapter.Fill(dataTable)
        End Using

        ' ColCounter ends as the index of the first header cell equal to "Completed". If no header
        ' matches, it ends as the column count. For example, a 7-column sheet with no "Completed"
        ' header gives ColCounter 7, so the new columns go at indexes 7, 8 and 9.
        Dim ColCounter As Integer = 0
        For counter As Integer = 0 To dataTable.Columns.Count - 1
            ' Reading Rows(0) assumes the file has at least a header line; an empty table throws
            ' here.
            If dataTable.Rows(0).Item(counter).ToString = "Completed" Then
                CompletedColumnCheck = "F" & ColCounter
                ' CompleteFound is a shared field and is not reset in this method, so once it is
                ' True the creation branch below is skipped on later loads.
                CompleteFound = True
                Exit For
            End If
            ColCounter += 1
        Next

        ' Timer1 is stopped and AddingTo is set while the header columns are written and the sheet
        ' is downloaded again; the table is then read again with the new headers.
        If CompleteFound = False Then
            Timer1.Stop()
            AddingTo = True
            ' Writes "Completed", "DateCompleted" and "Notes" into header row 0 starting at
            ' ColCounter. The sheet is then downloaded again so the local file holds the new
            ' headers before the table is read again.
            CreateCompletedToSheet(ColCounter)
            DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
            AddingTo = False
            Timer1.Start()
            dataTable.Clear()
            dataTable.Columns.Clear()
            Using myDataAdapter = New OleDbDataAdapter("select * from [" & GoogleSheetName & "]", myConnection)
                myDataAdapter.Fill(dataTable)
            End Using
        End If


        ' The date and notes columns are always taken as the two columns right after the
        ' completion column. Every send method and the selection handler index DT by these
        ' numbers.
        CompleteColumnNumber = ColCounter
        CompleteDateNumber = ColCounter + 1
        CompleteNotesNumber = ColCounter + 2


        'Now hide the ones that are complete
        Dim hiddenRows As New List(Of Integer)
        If CheckBox1.Checked = False Then
            ' Starting at 1 skips header row 0, so the header row is never hidden.
            For counter As Integer = 1 To dataTable.Rows.Count - 1
                If dataTable.Rows(counter).Item(ColCounter).ToString = "Completed" Then
                    hiddenRows.Add(counter)
                End If
            Next
        End If
        hiddenRows.Reverse()

        'Bind and fill!
        Dim bs As New BindingSource
        bs.DataSource = dataTable
        DataGridView1.DataSource = bs

        ' Rows can be hidden only after DataSource is set, because grid rows exist only after
        ' binding. hiddenRows holds DT row indexes, so grid rows must follow DT order.
        For counter As Integer = 0 To hiddenRows.Count - 1
            DataGridView1.Rows(hiddenRows(counter)).Visible = False
        Next

            ' When BobMarlies is True, the first five visible grid rows keep their values; that
            ' count includes header row 0. In every later visible row, each cell from column 1 on
            ' is replaced with a placeholder chosen by the column's ValueType. Any failure on a
            ' cell is ignored, and the loop moves on to the next column.
            If BobMarlies = True Then
                Dim ValCount As Integer = 0
                For Each t As DataGridViewRow In DataGridView1.Rows
                    If t.Visible = True Then
                        ValCount += 1
                        If ValCount > 5 Then
                            For counter As Integer = 1 To dataTable.Columns.Count - 1
                                Try
                                    If DataGridView1.Columns(counter).ValueType Is GetType(String) Then
                                        DataGridView1.Rows(t.Index).Cells(counter).Value = "TRIAL"
                                    ElseIf DataGridView1.Columns(counter).ValueType Is GetType(Double) Or DataGridView1.Columns(counter).ValueType Is GetType(Integer) Then
                                        DataGridView1.Rows(t.Index).Cells(counter).Value = "1234567890"
                                    ElseIf DataGridView1.Columns(counter).ValueType Is GetType(DateTime) Then
                                        DataGridView1.Rows(t.Index).Cells(counter).Value = "01/23/4567"
                                    End If
                                Catch ex As Exception

                                End Try

                            Next
                        End If
                    End If
                Next
            End If

            DataGridView1.Update()
            Me.Update()


    End Sub


    ''' <summary>
    ''' Sends the three header values as three separate requests to row 0 at columnNum, columnNum +
    ''' 1 and columnNum + 2. Each request has its own Try, so a failed request does not stop the
    ''' next one. Each response is read to the end and discarded.
    ''' </summary>
    Sub CreateCompletedToSheet(ByVal columnNum As Integer)
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            ' The request suffix is "0;" plus the column plus the value. For columnNum 7 it is
            ' "0;7;Completed".
            Dim PrintString As String = GoogleSheetChangeCompleteURL & "0;" & columnNum & ";" & "Completed"
            Dim completeResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(PrintString)
            Dim completeReader As New System.IO.StreamReader(completeResult)
            completeReader.ReadToEnd()
            completeReader.Close()
        Catch ex As Exception

        End Try

        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            Dim PrintString As String = GoogleSheetChangeCompleteURL & "0;" & columnNum + 1 & ";" & ConvertToHtmlStyleCode("DateCompleted")
            Dim dateResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(PrintString)
            Dim dateReader As New System.IO.StreamReader(dateResult)
            dateReader.ReadToEnd()
            dateReader.Close()
        Catch ex As Exception

        End Try
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            Dim PrintString As String = GoogleSheetChangeCompleteURL & "0;" & columnNum + 2 & ";" & ConvertToHtmlStyleCode("Notes")
            Dim noteResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(PrintString)
            Dim noteReader As New System.IO.StreamReader(noteResult)
            noteReader.ReadToEnd()
            noteReader.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes any value to any cell using the same "row;col;value" suffix. The value is appended as
    ''' given, not escaped, so the caller must pass a value that can sit in a URL.
    ''' </summary>
    Sub SendValueToSheet(ByVal row As String, ByVal col As String, ByVal completeString As String)
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()

            Dim PrintString As String = GoogleSheetChangeCompleteURL & row & ";" & col & ";" & completeString
            Dim GoogleResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(PrintString)
            Dim GoogleReader As New System.IO.StreamReader(GoogleResult)
            GoogleReader.ReadToEnd()
            GoogleReader.Close()
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Writes completeString into CompleteColumnNumber of the given row. An empty string clears the
    ''' cell, which is how a completion is undone.
    ''' </summary>
    Sub SendComplete(ByVal row As String, ByVal completeString As String)
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            Dim PrintString As String = GoogleSheetChangeCompleteURL & row & ";" & CompleteColumnNumber & ";" & completeString
            Dim GoogleResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(PrintString)
            Dim GoogleReader As New System.IO.StreamReader(GoogleResult)
            GoogleReader.ReadToEnd()
            GoogleReader.Close()
        Catch ex As Exception

        End Try

    End Sub

    Sub SendDate(ByVal row As String)
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            ' The timestamp is inserted into the URL unescaped. The same day-first format is used
            ' for the email bodies below.
            Dim currentDateTime As String = String.Format("{0:dd/MM/yyyy HH:mm:ss}", DateTime.Now)
            Dim GoogleResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(GoogleSheetChangeCompleteURL & row & ";" & CompleteDateNumber & ";" & currentDateTime)
            Dim GoogleReader As New System.IO.StreamReader(GoogleResult)
            GoogleReader.ReadToEnd()
            GoogleReader.Close()
        Catch ex As Exception

        End Try

    End Sub


    Sub SendNote(ByVal row As String, ByVal note As String)
        Try
            Dim GoogleAPIWebclient As New System.Net.WebClient()
            ' Unlike SendDate, the note is escaped first, so spaces and symbols in free text
            ' survive the URL. For example, "a b" is sent as "a%20b".
            Dim GoogleResult As System.IO.Stream = GoogleAPIWebclient.OpenRead(GoogleSheetChangeCompleteURL & row & ";" & CompleteNotesNumber & ";" & ConvertToHtmlStyleCode(note))
            Dim GoogleReader As New System.IO.StreamReader(GoogleResult)
            GoogleReader.ReadToEnd()
            GoogleReader.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the completion state of a ticket. If DT already shows "Completed" for the row, an
    ''' empty value is sent; otherwise "Completed" is sent. The current time and the note are
    ''' written either way, so an undo also stamps a date and replaces the note. DT is read as it
    ''' was last loaded, so it must match the sheet for the toggle to go the right way.
    ''' </summary>
    Sub SendCompletedToSheet(Row As Integer, Notes As String)

        Dim CompleteString As String = "Completed"
        If DT.Rows(Row).Item(CompleteColumnNumber).ToString = "Completed" Then
            CompleteString = ""
        End If

        SendComplete(Row, CompleteString)
        SendDate(Row)

        SendNote(Row, Notes)
    End Sub

    Public Function ConvertToHtmlStyleCode(input As String) As String
        ' Percent-encodes every character outside the unreserved set, so the result can be placed
        ' safely in a URL path or query.
        Return Uri.EscapeDataString(input)
    End Function

    ''' <summary>
    ''' Returns the top-left point that centers Form8 over currentForm. For example, a form at X 100
    ''' with width 800 and a Form8 of width 300 gives 100 + (800 - 300) \ 2 = 350. As a side effect,
    ''' currentForm is made TopMost.
    ''' </summary>
    Function TheCenter(currentForm As Form) As Point

        Dim LocX As Integer, LocY As Integer

        LocX = (currentForm.Location.X + (currentForm.Width - Form8.Width) \ 2)
        LocY = (currentForm.Location.Y + (currentForm.Height - Form8.Height) \ 2)
        currentForm.TopMost = True
        currentForm.Update()

        Dim originPoint As New Point(LocX, LocY)

        Return originPoint

    End Function
    Sub progressbarUpdate(ByVal val As Integer)
        ' Application.DoEvents lets the progress form repaint between the blocking network and
        ' mail calls that follow each update.
        Form8.PerUp(val)
        Application.DoEvents()
    End Sub




    ''' <summary>
    ''' Submits or undoes completion of the selected ticket. It then emails the addresses found in
    ''' that ticket's row when CheckBox5 is checked, and the checked admins when CheckBox9 is
    ''' checked. Finally it re-downloads the sheet and rebuilds DT. The firstrun and submitDisSound
    ''' flags stay True for the whole operation and are reset at the end.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If LoggedIn = False Then
            Exit Sub
        End If

        submitDisSound = True
        firstrun = True

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Timer1.Stop()

        Form8.Show()
        Form8.Location = TheCenter(Me)

        progressbarUpdate(0)

        'LOAD COMPLETED TO SPREADSHEET--------------------------------------------
        Dim PerformingNotes As String = ""

        ' Text of one character or less is dropped, so the note becomes just " - Completed by "
        ' followed by Label6's text.
        If TextBox1.Text.Length > 1 Then
            PerformingNotes = TextBox1.Text
        End If
        PerformingNotes = PerformingNotes & " - Completed by " & Label6.Text
        ' The grid row index is sent to the sheet as the row number. This works only while grid
        ' rows follow DT order, with row 0 as the header row.
        Dim row As Integer = DataGridView1.CurrentCell.RowIndex
        SendCompletedToSheet(row.ToString, PerformingNotes)

        progressbarUpdate(20)
        Application.DoEvents()



        'EMAIL USER WHO ADDED TICKET---------------------------------------------
        Dim getEmailString = PullEmails(row)
        Dim mailBodyString As String = SEA_DecaultBody
        Dim currentDateTime As String = String.Format("{0:dd/MM/yyyy HH:mm:ss}", DateTime.Now)
        mailBodyString = mailBodyString & vbNewLine & "Completed on: " & currentDateTime & vbNewLine & "----------" & vbNewLine
        If CheckBox6.Checked Then
            mailBodyString = mailBodyString & vbNewLine & "Note from the IT Respondent:" & vbNewLine & TextBox1.Text
        End If

        progressbarUpdate(40)
        Application.DoEvents()
        If CheckBox5.Checked Then
            SendEmail(getEmailString, SEA_DefaultSubject, mailBodyString)
        End If
        progressbarUpdate(60)
        'EMAIL ADMINS COMPLETION-------------------------------------------------
        If CheckBox9.Checked Then
            Dim adminBody = "New updated ticket information on " & GoogleSettingsProfile & " - " & currentDateTime & vbNewLine & "-------------------------------------" & vbNewLine & vbNewLine

            ' DT2 holds the header/value pairs that the selection handler built for the current
            ' row. They are written one pair per line, separated by a tab and a bar.
            For I = 0 To DT2.Rows.Count - 1
                adminBody = adminBody & DT2.Rows.Item(I)(0).ToString & vbTab & "|" & vbTab & DT2.Rows.Item(I)(1).ToString & vbNewLine
            Next

            adminBody = adminBody & vbNewLine & "-------------------------------------" & vbNewLine & vbNewLine & PerformingNotes

            Timer1.Stop()
            progressbarUpdate(80)
            Dim adminSubject = "Completed ticket on " & ProgramName & " " & GoogleSettingsProfile & "'s profile."
            If CheckBox2.Checked Then
                SendEmail(AdminEmail1, adminSubject, adminBody)
                ' Each admin send is followed by an 8-second pause on the UI thread, so the form
                ' does not respond until all checked sends are done.
                System.Threading.Thread.Sleep(8000)
            End If
            If CheckBox3.Checked Then
                SendEmail(AdminEmail2, adminSubject, adminBody)
                System.Threading.Thread.Sleep(8000)
            End If
            If CheckBox4.Checked Then
                SendEmail(AdminEmail3, adminSubject, adminBody)
            End If

        End If


        progressbarUpdate(100)
        ' Any failure while refreshing is swallowed. The progress form still closes and the timer
        ' still restarts.
        Try
            deleteGoogleSheetFile()
            DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
            UpdateDT()
        Catch ex As Exception

        End Try
        Me.Update()
        Timer1.Start()
        Form8.Close()
        TextBox1.Text = ""
        Me.Cursor = Cursors.Default
        submitDisSound = False
        firstrun = False

    End Sub



    ''' <summary>
    ''' Writes the file only if it does not exist yet, so an existing file is never overwritten.
    ''' Write errors are ignored.
    ''' </summary>
    Sub SaveFile(directory As String, fileName As String, body As String)
        Dim filePath As String = Path.Combine(directory, fileName)

        If Not File.Exists(filePath) Then
            Try
                File.WriteAllText(filePath, body)
            Catch ex As Exception

            End Try
        End If

    End Sub

    Sub DeleteFile(directory As String, filename As String)
        Dim filePath As String = Path.Combine(directory, filename)
        If File.Exists(filePath) Then
            File.Delete(filePath)
        End If
    End Sub

    ''' <summary>
    ''' Unlike SaveFile, this replaces any existing file, and write errors are passed to the caller.
    ''' </summary>
    Sub OverwriteFile(directory As String, fileName As String, body As String)
        Dim filePath As String = Path.Combine(directory, fileName)
        If File.Exists(filePath) Then
            File.Delete(filePath)
        End If
        File.WriteAllText(filePath, body)
    End Sub
    ''' <summary>
    ''' A missing file yields an empty string rather than an error, so callers cannot tell a missing
    ''' file from an empty one.
    ''' </summary>
    Function ReadFile(directory As String, fileName As String) As String
        Dim filePath As String = Path.Combine(directory, fileName)

        If File.Exists(filePath) Then
            Return File.ReadAllText(filePath)
        Else
            Return ""
        End If

    End Function

    Private Sub UpdateProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateProfileToolStripMenuItem.Click
        If BobMarlies = True Then
            MsgBox("This feature is locked in trial mode.")
            Exit Sub
        End If
        ' The Or evaluates both sides and opens the profile form when either is true.
        If LoggedIn Or (AdminPass = "PASSWORD") Then
            Form2.Show()
            Form2.ClearAllIn2()
        Else
            MsgBox("You must first be logged in to access this.")
        End If

    End Sub


    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        LoadCsvToDataTable(GoogleSheetDownloadLocation & "\" & GoogleSheetName, DT)
    End Sub

    ''' <summary>
    ''' Rebuilds the detail view for the selected row. It fills Label4 with the notes and completion
    ''' state, sets the Button1 caption for submit or undo, and fills DT2 with header/value pairs.
    ''' It also builds BodStringForAdminEmail, which Button3_Click uses as the mail body. Selecting
    ''' header row 0 disables the action buttons.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Label4.Text = ""
        DataGridView2.DataSource = Nothing
        DT2.Clear()

        Dim BodString As String = ""


        Try
            ' Row 0 is the sheet's header line, so it cannot be completed, noted or elevated.
            If DataGridView1.CurrentCell.RowIndex > 0 Then
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                If DT.Rows(DataGridView1.CurrentCell.RowIndex).Item(CompleteNotesNumber).ToString.Length > 0 Then
                    Label4.Text = DT.Rows(DataGridView1.CurrentCell.RowIndex).Item(CompleteNotesNumber).ToString
                End If
                ' TextBox1 starts with the existing note, so a later submit replaces the note with
                ' an edited copy of it.
                TextBox1.Text = Label4.Text
                If DT.Rows(DataGridView1.CurrentCell.RowIndex).Item(CompleteColumnNumber).ToString = "Completed" Then
                    Label4.Text = Label4.Text & vbNewLine & vbNewLine & "COMPLETED" & vbNewLine & vbNewLine & "Date Completed: " & DT.Rows(DataGridView1.CurrentCell.RowIndex).Item(CompleteDateNumber).ToString
                    Label4.ForeColor = Color.Red
                    Button1.Text = "Undo Completion"
                Else
                    Label4.ForeColor = Color.Black
                    Button1.Text = "Submit Completion"
                End If

                ' Only cells longer than two characters are listed. Empty or very short fields
                ' appear neither in DT2 nor in the email body.
                For I = 0 To DT.Columns.Count - 1

                    Dim cellValue = DT.Rows(DataGridView1.CurrentCell.RowIndex).Item(I).ToString
                    If cellValue.Length > 2 Then

                        ' Mid is 1-based. It keeps at most the first 50 characters of the header,
                        ' and the loop below pads shorter headers with spaces to 50, so the values
                        ' line up in the plain-text body.
                        Dim header = Mid(DT.Rows(0).Item(I).ToString, 1, 50)

                        ' DT2 must already have two columns for Rows.Add to take a header and a
                        ' value.
                        DT2.Rows.Add(header, cellValue)

                        While (header.Length < 50)
                            header = header & " "
                        End While

                        BodString = BodString & header & ": " & vbTab & cellValue & vbNewLine

                    End If
                Next

            Else
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
            End If

        Catch ex As Exception

        End Try


        ' Set even when an exception stopped the loop, so the body may cover only part of the row,
        ' or be empty for the header row.
        BodStringForAdminEmail = BodString

        Label4.Update()

        DataGridView2.DataSource = DT2
        AdjustColumnWidths()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


    End Sub


    ''' <summary>
    ''' Replaces the selected ticket's note with TextBox1's text, then deletes the local sheet and
    ''' rebuilds DT with Timer1 stopped.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If LoggedIn = False Then
            Exit Sub
        End If
        submitDisSound = True

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim row As Integer = DataGridView1.CurrentCell.RowIndex
        SendNote(row, TextBox1.Text)
        TextBox1.Text = ""
        Timer1.Stop()
        deleteGoogleSheetFile()
        UpdateDT()
        Timer1.Start()
        Me.Cursor = Cursors.Default
        submitDisSound = False
    End Sub

    ''' <summary>
    ''' Elevates the selected ticket to the checked admins. It first records in the ticket's note
    ''' who it was sent to and when, then emails each checked admin the row summary built by the
    ''' selection handler.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If LoggedIn = False Then
            Exit Sub
        End If
        submitDisSound = True
        firstrun = True

        Timer1.Stop()

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Form8.Show()
        Form8.Location = TheCenter(Me)

        progressbarUpdate(0)

        Dim AppendString As String = ""
        Dim currentDateTime As String = String.Format("{0:dd/MM/yyyy HH:mm:ss}", DateTime.Now)

        'LOAD ADMIN NOTE TO SPREADSHEET-----------------------------------
        AppendString = TextBox1.Text & " - Note elevated to admin - sent to "
        If CheckBox2.Checked Then
            AppendString = AppendString & AdminEmail1 & ", "
        End If
        If CheckBox3.Checked Then
            AppendString = AppendString & AdminEmail2 & ", "
        End If
        If CheckBox4.Checked Then
            AppendString = AppendString & AdminEmail3 & ", "
        End If
        ' With admins checked, this yields text like "note - Note elevated to admin - sent to a,
        ' b,  on date of 01/02/2024 10:00:00": a trailing comma and two spaces come before "on".
        AppendString = AppendString & " on date of " & currentDateTime

        progressbarUpdate(30)

        SendNote(DataGridView1.CurrentCell.RowIndex, AppendString)

        'EMAIL ADMINS-----------------------------------------------------------

        Dim MailSubjectString = "Elevation of Support - " & Label6.Text & " - " & Mid(TextBox1.Text, 1, 35)
        Dim MailStringBody = BodStringForAdminEmail

        If CheckBox2.Checked Then

            SendEmail(AdminEmail1, MailSubjectString, MailStringBody)
            System.Threading.Thread.Sleep(8000)
        End If
        If CheckBox3.Checked Then

            SendEmail(AdminEmail2, MailSubjectString, MailStringBody)
            System.Threading.Thread.Sleep(8000)
        End If
        If CheckBox4.Checked Then

            SendEmail(AdminEmail3, MailSubjectString, MailStringBody)
            System.Threading.Thread.Sleep(8000)
        End If


        progressbarUpdate(60)

        deleteGoogleSheetFile()
        UpdateDT()
        progressbarUpdate(100)

        Timer1.Start()
        TextBox1.Text = ""
        Me.Cursor = Cursors.Default
        submitDisSound = False
        firstrun = False
        Form8.Close()
    End Sub


    ''' <summary>
    ''' Emails Message to the number's string form joined to each gateway domain in the list, as one
    ''' comma-separated recipient list in a single message. A non-empty Message also overwrites the
    ''' shared SEA_DecaultBody, which Button1_Click later uses as its email body. Returns False if
    ''' the send fails.
    ''' </summary>
    Public Function SendText(Number As Double, Message As String) As Boolean

        Dim TextList As New List(Of String)


        If Not Message = "" Then
            SEA_DecaultBody = Message
        End If

        With TextList

            .Add("@txt.att.net")
            .Add("@sms.myboostmobile.com")
            .Add("@mms.cricketwireless.net")
            .Add("@msg.fi.google.com")
            .Add("@text.republicwireless.com")
            .Add("@messaging.sprintpcs.com")

            .Add("@vtext.com")
            .Add("@tmomail.net")

            .Add("@message.ting.com")
            .Add("@email.uscc.net")

            .Add("@vtext.com")
            .Add("@vmobl.com")
            .Add("@txt.bellmobility.com")
            .Add("@pcs.rogers.com")
            .Add("@fido.ca")
            .Add("@msg.telus.com")
            .Add("@msg.koodomobile.com")
            .Add("@vmobile.ca")

            .Add("@mms.att.net")
            .Add("@myboostmobile.com")
            .Add("@mms.cricketwireless.net")
            .Add("@msg.fi.google.com")
            .Add("@pm.sprint.com")
            .Add("@mypixmessages.com")
            .Add("@tmomail.net")
            .Add("@mmst5.tracfone.com")
            .Add("@mms.uscc.net")
            .Add("@vzwpix.com")
            .Add("@vmpix.com")

        End With


        Dim SendToVar As String = ""

        For I = 0 To TextList.Count - 1
            ' The Double is converted to text by the default conversion, so the address part is
            ' the number as it prints, for example a whole number with no decimals.
            SendToVar = SendToVar & Number & TextList(I)
            If Not I = TextList.Count - 1 Then SendToVar = SendToVar & ", "
        Next

        Try
            Dim sent = SendEmail(SendToVar, SEA_DefaultSubject, SEA_DecaultBody)
            System.Threading.Thread.Sleep(1000)
            If Not sent Then Return False
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Builds an SMTP client and message from the SEA_ settings and sends a single message. The
    ''' From address is written as "Name &lt;address&gt;". SendTo may hold several addresses
    ''' separated by commas. Any exception gives False instead of being raised.
    ''' </summary>
    Public Function SendEmail(SendTo As String, Subject As String, Body As String) As Boolean


        Try
            Dim SMTP As New System.Net.Mail.SmtpClient
            Dim Mail As New System.Net.Mail.MailMessage

            SMTP.Credentials = New NetworkCredential(SEA_EmailAddress, SEA_Password)


            SMTP.Port = SEA_Port
            SMTP.Host = SEA_ServerName_smtp

            Mail.From = New MailAddress(SEA_FromName & " " & "<" & SEA_EmailAddress & ">")
            Mail.To.Add(SendTo)
            Mail.Subject = Subject
            Mail.Body = Body
            SMTP.Send(Mail)
            Mail.Dispose()
            SMTP.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Collects every cell in the row that, after trimming, contains both "@" and ".". The matches
    ''' are joined with ", " so the result can be passed as one recipient list to SendEmail. A row
    ''' with no such cell yields an empty string.
    ''' </summary>
    Public Function PullEmails(ByVal rowIndex As Integer) As String
        If rowIndex < 0 OrElse rowIndex >= DT.Rows.Count Then
            Throw New IndexOutOfRangeException("Row index is out of range.")
        End If

        Dim emailList As New List(Of String)
        For Each cellValue In DT.Rows(rowIndex).ItemArray
            Dim cellStr As String = cellValue.ToString().Trim()
            If cellStr.Contains("@") AndAlso cellStr.Contains(".") Then
                emailList.Add(cellStr)
            End If
        Next

        Return String.Join(", ", emailList)
    End Function

    Private Sub UpdateWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateWindowToolStripMenuItem.Click
        If LoggedIn Then
            deleteGoogleSheetFile()
            UpdateDT()
        Else
            MsgBox("You must first be logged in to access this.")
        End If

    End Sub

    Private Sub ResetDefaultsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetDefaultsToolStripMenuItem.Click
        If LoggedIn Then
            ' Only Yes deletes the settings; No and Cancel leave everything unchanged.
            Dim result As MsgBoxResult = MsgBox("You are about to delete all your settings and saved data." & vbNewLine & vbNewLine & "Are you sure you want to do this?", MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Yes Then
                deleteSettingsFolder()
                CreateDefaults()
            End If
        Else
            MsgBox("You must first be logged in to access this.")
        End If

    End Sub

    ''' <summary>
    ''' Zips the whole folder to a location the user picks. With includeBaseDirectory True, each
    ''' entry is stored under the folder's own name. The suggested file name joins the folder name,
    ''' ProgramName and OptionalName with no separator before ProgramName.
    ''' </summary>
    Sub SaveFolderAsZip(folderPath As String, OptionalName As String)
        If Not Directory.Exists(folderPath) Then
            MessageBox.Show("The specified folder does not exist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Using SaveFileDialog As New SaveFileDialog()
            SaveFileDialog.Filter = "Zip files (*.zip)|*.zip"
            SaveFileDialog.Title = "Select Location to Save Zip File"
            SaveFileDialog.FileName = Path.GetFileName(folderPath) & ProgramName & " -- BACKUP " & OptionalName & " --.zip"

            If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                Dim zipPath As String = SaveFileDialog.FileName
                Try
                    System.IO.Compression.ZipFile.CreateFromDirectory(folderPath, zipPath, System.IO.Compression.CompressionLevel.Optimal, True)
                    MessageBox.Show("Settings have been successfully saved.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("An error occurred while creating the file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub BackupSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupSettingsToolStripMenuItem.Click
        If LoggedIn Then
            SaveFolderAsZip(SavedSettings, "")
        Else
            MsgBox("You must first be logged in to access this.")
        End If

    End Sub

    ''' <summary>
    ''' Replaces the profiles folder with the contents of the password-protected archive at
    ''' ProfileZipLocation. The old folder is deleted first, so a failed extraction leaves it partly
    ''' filled or empty. Any extraction error is swallowed.
    ''' </summary>
    Public Sub OpenZipUsers()

        Dim zipFilePath As String = ProfileZipLocation

        If Not File.Exists(zipFilePath) Then Exit Sub

        If Directory.Exists(ProfilesLocation) Then
            Try
                Directory.Delete(ProfilesLocation, True)
            Catch ex As Exception

            End Try
        End If
        Directory.CreateDirectory(ProfilesLocation)

        Dim entry As ZipEntry
        Try
            Using zipStream = New ZipInputStream(File.OpenRead(zipFilePath))
                zipStream.Password = GTPass
                ' InlineAssignHelper stores the next entry in entry and also returns it, so the
                ' loop ends when GetNextEntry returns Nothing.
                While Not InlineAssignHelper(entry, zipStream.GetNextEntry()) Is Nothing

                    Dim entryName As String = entry.Name
                    If entryName.Contains("/") Then
                        ' Drops everything up to and including the first "/". For example,
                        ' "Profiles/a.txt" becomes "a.txt", so an archive built with its base
                        ' directory unpacks directly into ProfilesLocation.
                        entryName = entryName.Substring(entryName.IndexOf("/") + 1)
                    End If
                    ' The top folder entry itself, for example "Profiles/", is empty after
                    ' stripping and is skipped.
                    If String.IsNullOrEmpty(entryName) Then
                        Continue While
                    End If
                    Dim filePath = Path.Combine(ProfilesLocation, entryName)
                    ' Entries whose combined path resolves outside ProfilesLocation, for example
                    ' through "..", are skipped instead of written.
                    If Not IsInsideFolder(ProfilesLocation, filePath) Then
                        Continue While
                    End If
                    If entry.IsDirectory Then
                        ' Create the directory
                        Directory.CreateDirectory(filePath)
                    Else
                        ' Create the directory for the file
                        Directory.CreateDirectory(Path.GetDirectoryName(filePath))

                        ' Write the file
                        Using streamWriter = File.Create(filePath)
                            ' ZipInputStream reads only the current entry's data here, decrypted
                            ' with the password set above.
                            zipStream.CopyTo(streamWriter)
                        End Using
                    End If
                End While
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when candidate is the base folder or lies under it. Both paths are made
    ''' absolute, trailing separators are removed, and the paths are compared without regard to
    ''' case. Adding a separator to the base stops prefix matches. For example, base C:\P does not
    ''' contain C:\P2\x because "C:\P2\x" does not start with "C:\P\".
    ''' </summary>
    Private Function IsInsideFolder(baseFolder As String, candidate As String) As Boolean
        Dim basePath As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim fullPath As String = Path.GetFullPath(candidate).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Return String.Equals(fullPath, basePath, StringComparison.OrdinalIgnoreCase) OrElse
            fullPath.StartsWith(basePath & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Assigns value to target and returns it, so an assignment can be used inside a While
    ''' condition.
    ''' </summary>
    Private Function InlineAssignHelper(Of T)(ByRef target As T, value As T) As T
        target = value
        Return value
    End Function


End Class

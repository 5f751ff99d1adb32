Imports System.Reflection

' The program as the tests drive it. Form1_Load closes the window at its trial check, which stays in
' force, so Start takes the steps of the load that come behind it, with the tests' own calls.
Module Program
    Private started As Boolean
    Public ReadOnly Sheets As String = Environment.GetEnvironmentVariable("GTICKETS_SHEETS")
    Public ReadOnly Mail As New SmtpSink()

    ReadOnly Property Form1 As Form1
        Get
            Return G_Tickets.My.MyProject.Forms.Form1
        End Get
    End Property

    Sub Start()
        If started Then Return
        started = True
        Form1.Pullfrommeshlstl()
        Form1.Set_Reg_default()
        Form1.Pull_Reg()
        Form1.DT2.Columns.Add("Quetsion", GetType(String))
        Form1.DT2.Columns.Add("Answer", GetType(String))
        Form1.DTp.Columns.Add("Profile Name", GetType(String))
        Form1.CreateNewSettingsFolder()
        Form1.CreateDefaults()
    End Sub

    Public Const Header As String = "Timestamp,Email Address,Your Name,Describe the problem"

    ''' <summary>
    ''' A ticket sheet: the form's header line, then one line per ticket.
    ''' </summary>
    Function Tickets(ParamArray lines As String()) As String
        Return Header & String.Concat(lines.Select(Function(line) vbCrLf & line))
    End Function

    Function SheetLines(profile As String) As String()
        Return File.ReadAllLines(Path.Combine(Sheets, profile & ".csv"))
    End Function

    ''' <summary>
    ''' Starts the program behind its trial check, licensed and logged in, with a profile whose
    ''' sheet (sheet ID = profile name) and mail server are the stand-ins, and selects it in the
    ''' profile list as a user does.
    ''' </summary>
    Sub UseProfile(profile As String, sheet As String)
        Start()
        For Each box In {Form1.CheckBox1, Form1.CheckBox2, Form1.CheckBox3, Form1.CheckBox4, Form1.CheckBox5, Form1.CheckBox6, Form1.CheckBox7, Form1.CheckBox8, Form1.CheckBox9}
            box.Checked = False
        Next
        Form1.BobMarlies = False
        Form1.LogginIn("tester", True)
        File.WriteAllText(Path.Combine(Sheets, profile & ".csv"), sheet)
        Dim folder As String = Form1.GoogleSettingsSource & profile & "\"
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim settings As New Dictionary(Of String, String) From {
            {"GoogleSheetURL", G_Tickets.My.MySettings.Default.GoogleSheetsAddress & profile & "/edit?usp=sharing"},
            {"GoogleSheetScriptURL", G_Tickets.My.MySettings.Default.GoogleScriptAddress & profile & "/exec"},
            {"GoogleFormURL", "https://docs.google.com/forms/d/e/" & profile & "/viewform"},
            {"SEA_ServerName_smtp", "127.0.0.1"}, {"SEA_Port", Mail.Port}, {"SEA_EmailAddress", "helpdesk@school.example"},
            {"SEA_FromName", "Help Desk"}, {"SEA_DefaultSubject", "Your ticket is done"}, {"SEA_DecaultBody", "We have completed your ticket."},
            {"Admin Email 1", "admin1@school.example"}, {"Admin Email 2", "admin2@school.example"}, {"Admin Email 3", "admin3@school.example"}}
        For Each setting In settings
            File.WriteAllText(folder & setting.Key & ".txt", setting.Value)
        Next
        Form1.UpdateProfileList()
        SelectProfile(profile)
        Mail.Received.Clear()
    End Sub

    Sub SelectProfile(profile As String)
        For Each row As DataGridViewRow In Form1.DataGridView3.Rows
            If row.Cells(0).Value = profile Then Form1.DataGridView3.CurrentCell = row.Cells(0)
        Next
        Assert.Equal(profile, Form1.GoogleSettingsProfile)
    End Sub

    Sub SelectCell(row As Integer, column As Integer)
        Form1.DataGridView1.CurrentCell = Form1.DataGridView1.Rows(row).Cells(column)
    End Sub

    ''' <summary>
    ''' Raises a control's event as the user's action would, e.g. OnClick for a button of the main
    ''' window, which is never shown.
    ''' </summary>
    Sub Raise(target As Control, onEvent As String)
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs action and answers the dialogs it opens (message, input and file boxes) in turn: each
    ''' reply names the button to press, after "text|" when the box's text field is to be filled
    ''' first; "OK" when no reply is left. Returns what each dialog said.
    ''' </summary>
    Function Answering(action As Action, ParamArray replies As String()) As List(Of String)
        Dim said As New List(Of String)
        Dim pending As New Queue(Of String)(replies)
        Dim answered As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms" AndAlso answered.Add(f)).ToList()
                        Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim prompt = dialog.Controls.OfType(Of Label).FirstOrDefault()
                        said.Add(If(message IsNot Nothing, message.GetValue(dialog), If(prompt IsNot Nothing AndAlso TypeOf dialog.Controls(0) Is TextBox, prompt.Text, dialog.Text)))
                        Dim reply As String() = If(pending.Count > 0, pending.Dequeue(), "OK").Split("|"c)
                        If reply.Length = 2 Then
                            dialog.Controls.Cast(Of Control).First(Function(c) c.GetType() Is GetType(TextBox) OrElse (c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = reply(0)
                        End If
                        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = reply.Last()).PerformClick()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return said
    End Function

    ''' <summary>
    ''' Lets Form1's refresh timer tick every 100 ms until done or 10 s, then gives it back its interval.
    ''' </summary>
    Sub Tick(done As Func(Of Boolean))
        Dim interval = Form1.Timer1.Interval
        Form1.Timer1.Interval = 100
        Form1.Timer1.Start()
        Pump(done)
        Form1.Timer1.Interval = interval
    End Sub

    ''' <summary>
    ''' Lets the message loop run, as it does between the user's actions, until done or 10 s.
    ''' </summary>
    Sub Pump(done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub
End Module

Imports System.IO
Imports System.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form1_Load checks this flag first and calls Close when it is False, though the rest of the
    ''' load handler still runs afterwards.
    ''' </summary>
    Dim Trial As Boolean
    Public ProgramName As String
    Public ProgramNameSent As String
    Public CurMajorVersion As Long
    Public HotKey As String
    Public PurchasePage As String
    Public DaysForSubscription As Integer
    ''' <summary>
    ''' Set by Check_Dates to the same value it returns, including the 999 used when either date
    ''' cannot be converted.
    ''' </summary>
    Public DaysRemaining As Integer

    Public BobMarlies As Boolean
    Public CatchCha As Boolean
    Public BHammer As Boolean
    Public CurAct As Boolean

    Public ScoobyDoobieDoo As Boolean
    Public Shaggy As Boolean

    Public SuperSonic As Boolean
    Public UpdateAvaliable As Boolean

    ''' <summary>
    ''' Validation and Form1_Load compare the license name against this list starting at index 1, so
    ''' the entry at index 0 is never matched.
    ''' </summary>
    Public meshLstL As List(Of String)

    ''' <summary>
    ''' When this still equals the default literal tested in Form1_Load, LoggedIn is forced to True
    ''' at startup.
    ''' </summary>
    Public AdminPass As String
    Public AdminEmail1 As String
    Public AdminEmail2 As String
    Public AdminEmail3 As String
    Public LoggedIn As Boolean

    ''' <summary>
    ''' When True, a changed download does not play the chime, even if CheckBox7 is ticked.
    ''' </summary>
    Dim overwriteChime As Boolean

    Public GoogleSheetScriptURL As String
    Public GoogleSheetURL As String
    Public GoogleSheetScriptID As String
    Public GoogleSheetDownload As String
    Public GoogleSheetDownloadLocation As String
    Public ProfilesLocation As String
    Public GoogleSettings As String
    Public GoogleSettingsProfile As String
    Public GoogleSettingsSource As String
    Public GoogleSheetName As String
    ''' <summary>
    ''' Built by CreateGoogleSheetChangeUrl and ends in "set=", so callers append the value to send.
    ''' </summary>
    Public GoogleSheetChangeCompleteURL As String

    ''' <summary>
    ''' Holds the grid data loaded from the downloaded CSV; UpdateDT clears it before reloading.
    ''' </summary>
    Public DT As New DataTable
    Public DT2 As New DataTable
    ''' <summary>
    ''' Has a single "Profile Name" column, added in Form1_Load; row indexes here line up with
    ''' DataGridView3 rows when DownloadUrlDocument colours profile names.
    ''' </summary>
    Public DTp As New DataTable
    ''' <summary>
    ''' Timer1_Tick sets this True while it downloads a profile other than the current one, so
    ''' DownloadUrlDocument does not replace DT with that profile's CSV.
    ''' </summary>
    Public AddingTo As Boolean
    ''' <summary>
    ''' True for the whole of Form1_Load, which keeps DownloadUrlDocument from sending change
    ''' e-mails for the first download.
    ''' </summary>
    Dim firstrun As Boolean
    Dim BodStringForAdminEmail As String
    Dim submitDisSound As Boolean

    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Returns the days from today until the subscription date plus DaysForSubscription; for
    ''' example, a start date of 1 March with 30 days ends on 31 March, so on 25 March the result is
    ''' 6.
    ''' </summary>
    Function Check_Dates() As Integer
        Dim DatSub As String = AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 8)

        Dim wc As New WebClient
        Dim HTMLCODE As String = wc.DownloadString("https://www.calendardate.com/todays.htm")
        Dim reader As New StringReader(HTMLCODE)

        Dim newsub As String = ""
        Dim result As Integer
        ' Scans the downloaded page line by line and keeps the first line that parses as a date
        ' once " </div>" is removed; if no line parses, newsub stays empty.
        Do
            Dim line As String = reader.ReadLine()
            If line Is Nothing Then
                Exit Do
            End If

            Dim rline = line.Replace(" </div>", "")
            Dim vali As Boolean = IsDate(rline)

            If vali Then
                newsub = rline
                Exit Do
            End If
        Loop

        Dim subdd As Date
        Dim ttdd As Date
        ' If either string fails to convert, the Catch sets 999 and the subtraction below is
        ' skipped, so callers see 999 rather than an exception.
        Try
            subdd = Convert.ToDateTime(DatSub).AddDays(DaysForSubscription)
            ttdd = Convert.ToDateTime(newsub)
        Catch ex As Exception
            result = CInt("999")
        End Try
        If result <> "999" Then
            result = (subdd.Date - ttdd.Date).Days
        End If
        DaysRemaining = result
        Return result
    End Function

    ''' <summary>
    ''' Wraps DateTime.TryParse under the current culture and discards the parsed value, so it only
    ''' answers whether the text parses.
    ''' </summary>
    Function IsDate(ByVal input As String) As Boolean
        Dim ignore As DateTime
        Return DateTime.TryParse(input, ignore)
    End Function

    ''' <summary>
    ''' Decides license state only from the stored license name, making no network call, and leaves
    ''' the flags untouched if no rule matches.
    ''' </summary>
    Sub Validate_license_Number_NOCONNECT()

        Dim managedOfflineValidation = False

        Dim compMade As String = Comp_Lc_Nm()

        For i = 1 To meshLstL.Count - 1
            If meshLstL(i) = compMade Then
                managedOfflineValidation = True
                Exit For
            End If
        Next

        ' Trial keys are either the exact string or any key whose characters 5 to 10 read
        ' "IIAALL"; this test comes before the list check, so a trial key in meshLstL still gets
        ' trial flags.
        If compMade = "TTRRIIAALL" Or Mid(compMade, 5, 6) = "IIAALL" Then
            BobMarlies = True
            ScoobyDoobieDoo = True
            Shaggy = False
            Exit Sub
        End If

        If managedOfflineValidation = True Then
            BobMarlies = False
            ScoobyDoobieDoo = False
            Shaggy = True
            Exit Sub
        End If

        ' The fourth character is read as one hex digit, so "GTPA" gives 10; a non-hex character
        ' makes CInt throw, and this method does not catch it.
        Dim versionLteral As String = Mid(compMade, 1, 4)
        Dim majorVersionLteral As String = Mid(versionLteral, 4, 1)
        Dim majorVersionLong As Long = CInt("&H" & majorVersionLteral)
        If majorVersionLong < CurMajorVersion Then Exit Sub

        Dim productCodeLetral As String = Mid(versionLteral, 1, 2)
        If (productCodeLetral = "GT") Then
            BobMarlies = False
            ScoobyDoobieDoo = False
            Shaggy = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets BobMarlies, ScoobyDoobieDoo and Shaggy, in the order: trial key, listed key, keys
    ''' starting with "GTP", then date-based keys.
    ''' </summary>
    Public Sub Validate_license_Number()

        Dim managedOfflineValidation = False

        For i = 1 To meshLstL.Count - 1
            If meshLstL(i) = Comp_Lc_Nm() Then
                managedOfflineValidation = True
                Exit For
            End If
        Next

        ' Comp_Lc_Nm is called again for each test rather than cached, so every comparison uses a
        ' fresh call.
        If Comp_Lc_Nm() = "TTRRIIAALL" Or (Mid(Comp_Lc_Nm(), 5, 6) = "IIAALL") Then
            BobMarlies = True
            ScoobyDoobieDoo = True
            Shaggy = False
            Exit Sub
        End If
        If managedOfflineValidation = True Then
            BobMarlies = False
            ScoobyDoobieDoo = False
            Shaggy = True
            Exit Sub
        End If

        Dim expired As Boolean = False
        ' Keys starting with "GTP" skip the date check and are sent to the server with " P"
        ' appended to the program name.
        If Mid(Comp_Lc_Nm(), 1, 3) = "GTP" Then
            ProgramNameSent = ProgramName & " P"
            If CheckForInternetConnection() = True Then
                Check_Reg_L_Files()
                Dim cpky As String = AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 6)
                ' An empty reply and the literal "Error Accessing Server" are handled alike: the
                ' program drops back to trial flags after telling the user.
                If cpky = "" Or cpky = "Error Accessing Server" Then
                    MsgBox("Your license number of " & Comp_Lc_Nm() & " was not found in our online database. Because of this your program will be reduced back to TRIAL mode. If you feel that this is an error please contact our support at 'support@vendor.example'.")
                    BobMarlies = True
                    ScoobyDoobieDoo = True
                    Shaggy = False
                Else
                    BobMarlies = False
                    ScoobyDoobieDoo = False
                    Shaggy = True
                End If
            Else
                ' With no connection, a "GTP" key is accepted if its hex major-version digit is at
                ' least CurMajorVersion; for example, digit "3" with CurMajorVersion 2 passes.
                Dim versionLteral2 As String = Comp_Lc_Nm()
                Dim majorVersionLteral As String = Mid(Comp_Lc_Nm(), 4, 1)
                Dim majorVersionLong As Long = CInt("&H" & majorVersionLteral)
                If majorVersionLong >= CurMajorVersion Then
                    BobMarlies = False
                    ScoobyDoobieDoo = False
                    Shaggy = True
                End If
            End If
        Else
            ProgramNameSent = ProgramName
            Try
                Dim resultd As Integer = Check_Dates()
                ' Only 1 to 10 days left triggers the renewal prompt; the 999 failure value
                ' matches neither branch, so it neither prompts nor expires the license.
                If (resultd > 0 And resultd < 11) Then
                    Dim questionchoose As Integer = MsgBox(ProgramName & " has " & resultd & " days left before a new license is required." & vbNewLine & vbNewLine & "Would you like to be transferred to the product purchase page to renew?", MsgBoxStyle.YesNo)
                    ' MsgBox returns 6 when the user clicks Yes in a Yes/No box.
                    If questionchoose = 6 Then
                        Process.Start(PurchasePage)
                    End If
                ElseIf resultd <= 0 Then
                    ' Expired
                    AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 4)
                    Set_Reg_L_Files_T()
                    Reset_Reg_Default()

                    BobMarlies = True
                    ScoobyDoobieDoo = True
                    Shaggy = False

                    expired = True
                    Dim questionchoose2 As Integer = MsgBox(ProgramName & " license has expired. A new license is required." & vbNewLine & vbNewLine & "Would you like to be transferred to the product purchase page to renew?", MsgBoxStyle.YesNo)
                    If questionchoose2 = 6 Then
                        Process.Start(PurchasePage)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' An expired license skips the online check, so the trial flags set above stay in
            ' place.
            If Not expired Then
                If CheckForInternetConnection() = True Then
                    Check_Reg_L_Files()
                    Dim cpky As String = AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 6)
                    If cpky = "" Or cpky = "Error Accessing Server" Then
                        MsgBox("Your license number of " & Comp_Lc_Nm() & " was not found in our online database. Because of this your program will be reduced back to TRIAL mode. If you feel that this is an error please contact our support at 'support@vendor.example'.")
                        BobMarlies = True
                        ScoobyDoobieDoo = True
                        Shaggy = False
                    Else
                        BobMarlies = False
                        ScoobyDoobieDoo = False
                        Shaggy = True
                    End If
                Else
                    Dim versionLteral2 As String = Comp_Lc_Nm()
                    Dim majorVersionLteral As String = Mid(Comp_Lc_Nm(), 4, 1)
                    Dim majorVersionLong As Long = CInt("&H" & majorVersionLteral)
                    ' Offline, a date-based key is accepted only if its version digit is current
                    ' and it starts with "GT".
                    If majorVersionLong >= CurMajorVersion Then
                        Dim productCodeLetral As String = Mid(Comp_Lc_Nm(), 1, 2)
                        If (productCodeLetral = "GT") Then
                            BobMarlies = False
                            ScoobyDoobieDoo = False
                            Shaggy = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Public Sub CreateGoogleSheetChangeUrl()
        GoogleSheetChangeCompleteURL = My.Settings.GoogleScriptAddress & GoogleSheetScriptID & "/exec?set="
    End Sub

    ''' <summary>
    ''' Takes the segment just before the last one, so a script URL ending ".../s/ID/exec" yields
    ''' ID; URLs with five or fewer segments clear the ID and leave the change URL unbuilt.
    ''' </summary>
    Public Sub ExtractScriptID()
        Dim urlparts() As String = GoogleSheetScriptURL.Split("/"c)

        If urlparts.Length > 5 Then
            GoogleSheetScriptID = urlparts(urlparts.Length - 2)
        Else
            GoogleSheetScriptID = String.Empty
        End If

        If GoogleSheetScriptID.Length > 0 Then
            CreateGoogleSheetChangeUrl()
        End If
    End Sub

    ''' <summary>
    ''' Downloads only when the remote size differs from the local file's size, writes to a
    ''' temporary file first, replaces the target, then refreshes the grid, the sound, the profile
    ''' colours and optional e-mails.
    ''' </summary>
    Public Sub DownloadUrlDocument(ByVal url As String, ByVal saveLocation As String, ByVal fileName As String)
        ' This sets the protocol for the whole process, not just for this call.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Try
            ' No separator is added, so GoogleSheetDownloadLocation needs its own trailing
            ' separator for the temp file to land inside that folder.
            Dim tempFile As String = GoogleSheetDownloadLocation & "temp.csv"

            Dim newFileSize As Long = GetDownloadSize_2(url)
            Dim oldFileSize As Long = GetFileSize(IO.Path.Combine(saveLocation, fileName))

            ' A missing local file counts as size 0, and an unknown remote size as -1, so both
            ' force a download; files of equal size are never re-fetched, even if their contents
            ' differ.
            If (newFileSize <> oldFileSize) Then
                Using Client As New Net.WebClient()
                    Client.DownloadFile(url, tempFile)
                End Using

                Dim FilePath As String = IO.Path.Combine(saveLocation, fileName)

                If IO.File.Exists(FilePath) Then
                    IO.File.Delete(FilePath)
                End If

                IO.File.Move(tempFile, FilePath)
                Try
                    ' The CSV is read from GoogleSheetDownloadLocation plus GoogleSheetName, which
                    ' is the file just written only when the caller passed those same values as
                    ' saveLocation and fileName.
                    If AddingTo = False Then
                        LoadCsvToDataTable(GoogleSheetDownloadLocation & "\" & GoogleSheetName, DT)
                    End If
                Catch ex As Exception
                End Try
                DataGridView1.Update()
                If CheckBox7.Checked And submitDisSound = False And overwriteChime = False Then
                    playSound()
                End If

                Try
                    ' Each DTp row index is assumed to match the same DataGridView3 row; a
                    ' mismatch throws and is ignored by the empty Catch.
                    For i = 0 To DTp.Rows.Count - 1
                        If DTp.Rows(i)(0) = GoogleSettingsProfile Then
                            DataGridView3.Rows.Item(i).Cells(0).Style.ForeColor = Color.Red
                        Else
                            DataGridView3.Rows.Item(i).Cells(0).Style.ForeColor = Color.Black
                        End If
                    Next
                Catch ex As Exception
                End Try

                ' E-mails go only after startup and only when CheckBox9 is ticked; Timer1 is
                ' stopped first, and nothing in this method starts it again.
                If Not firstrun And CheckBox9.Checked = True Then
                    Dim BodString As String = ""

                    Dim nowstr As String = String.Format("{0:dd/MM/yyyy HH:mm:ss}", DateTime.Now)
                    BodString = "New updated ticket information on " & GoogleSettingsProfile & " - " & nowstr

                    Timer1.Stop()

                    Dim BodSub As String = "Updated ticket information on " & ProgramName & " " & GoogleSettingsProfile & "'s profile."

                    If CheckBox2.Checked Then
                        SendEmail(AdminEmail1, BodSub, BodString)
                        ' The eight-second sleeps run on the calling thread between each pair of
                        ' sends, so the form is unresponsive while two or three e-mails go out.
                        System.Threading.Thread.Sleep(8000)
                    End If

                    If CheckBox3.Checked Then
                        SendEmail(AdminEmail2, BodSub, BodString)
                        System.Threading.Thread.Sleep(8000)
                    End If

                    If CheckBox4.Checked Then
                        SendEmail(AdminEmail3, BodSub, BodString)
                    End If

                End If

            End If
        Catch ex As Exception
        End Try

        ' This clears any certificate callback for the whole process, whether or not the download
        ' ran.
        ServicePointManager.ServerCertificateValidationCallback = Nothing

    End Sub

    ''' <summary>
    ''' Treats any response, or any exception, from opening the configured address as the whole
    ''' test; the stream is disposed at once without being read.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead(My.Settings.InternetCheckAddress)
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has no error handling, so request failures reach the caller, and it returns ContentLength
    ''' even when the server reports -1.
    ''' </summary>
    Function GetDownloadSize(ByVal URL As String) As Long

        Dim req As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
        req.Method = "HEAD"

        Using resp As System.Net.WebResponse = req.GetResponse()
            Return resp.ContentLength
        End Using

    End Function

    ''' <summary>
    ''' A HEAD request that succeeds but reports no length skips the GET fallback and returns -1;
    ''' only an exception triggers the GET, whose length is returned even if it is -1.
    ''' </summary>
    Function GetDownloadSize_2(ByVal URL As String) As Long
        Try
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
            request.Proxy = System.Net.WebRequest.GetSystemWebProxy()
            request.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            request.Method = "HEAD"
            Using resp As System.Net.WebResponse = request.GetResponse()
                Dim ContentLength As Long = resp.ContentLength
                If ContentLength <> -1 Then Return ContentLength
            End Using
        Catch ex As Exception
            Try
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
                request.Proxy = System.Net.WebRequest.GetSystemWebProxy()
                request.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                request.Method = "GET"
                ' Disposing the response right after reading its headers avoids reading the body
                ' of the GET.
                Using resp As System.Net.WebResponse = request.GetResponse()
                    Dim ContentLength As Long = resp.ContentLength
                    Return ContentLength
                End Using
            Catch ex2 As Exception

            End Try
        End Try
        Return -1 'Unknown
    End Function


    ''' <summary>
    ''' A missing file and an empty file both give 0, which DownloadUrlDocument treats the same.
    ''' </summary>
    Function GetFileSize(ByVal filePath As String) As Long

        If System.IO.File.Exists(filePath) Then
            Dim finfo As New IO.FileInfo(filePath)
            Return finfo.Length
        End If

        Return 0 'File Not Found

    End Function

    ''' <summary>
    ''' Converts a column letter to a zero-based index, so "A" gives 0, "Z" gives 25, and "AB" gives
    ''' (0+1)*26+1 = 27; the running value is kept as a two-digit string that VB converts back to a
    ''' number.
    ''' </summary>
    Function LetterToNumber(ByVal ColumnLetter As String) As Integer
        Dim outstr As String = ""

        For Each c As Char In ColumnLetter.ToUpper()
            outstr = (If(outstr = "", 0, (outstr + 1) * 26) + Asc(c) - Asc("A")).ToString("00")
        Next

        Return outstr
    End Function

    ''' <summary>
    ''' Rebuilds a sharing link as a CSV export link by stripping the configured sheets prefix and
    ''' the "/edit?usp=sharing" suffix; any other suffix stays in the middle of the result.
    ''' </summary>
    Sub ConvertSheetToDownload()
        Dim sheetsAddress = My.Settings.GoogleSheetsAddress
        Dim editSuffix = "/edit?usp=sharing"
        GoogleSheetDownload = Replace(GoogleSheetURL, sheetsAddress, "")
        GoogleSheetDownload = Replace(GoogleSheetDownload, editSuffix, "")
        GoogleSheetDownload = sheetsAddress & GoogleSheetDownload & "/export?format=csv"

    End Sub

    Public Sub changeFormName()
    End Sub

    ''' <summary>
    ''' Runs license checks first, then loads settings and profiles, then downloads the sheet, with
    ''' Form12 shown while this work runs and closed at the end.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstrun = True

        If Not Trial Then
            Close()
        End If

        Form12.Show()
        TheCenter(Form12)
        Form12.Update()
        Form12.BringToFront()

        ' Pullfrommeshlstl is called before validation and again after it, around the two license
        ' checks that read meshLstL.
        Pullfrommeshlstl()

        Set_Reg_default()
        Pull_Reg()
        Validate_license_Number()
        ' The offline check runs after the online one and can only move the flags toward Shaggy =
        ' True or trial; it never clears a state set above when none of its own rules match.
        Validate_license_Number_NOCONNECT()

        Pullfrommeshlstl()

        If BobMarlies = False And Shaggy = False Then
            BobMarlies = True
        End If

        ' Both validators always set ScoobyDoobieDoo and Shaggy to opposite values, so this state
        ' only comes from values set elsewhere.
        If ScoobyDoobieDoo = True And Shaggy = True Then
            Close()
        End If

        If BHammer Then
            Clear_Reg_L_Files()
            Set_Reg_L_Files_T()
            BobMarlies = True
            MsgBox("Your license number has been deactivated due to over use or abuse of company policy/terms of service. Your product has been reset to TRIAL MODE." & vbNewLine & vbNewLine & "If you feel this is an error please contact our support at (without quotations) 'support@vendor.example' .")
        End If

        Dim IsIn As Boolean = False
        Dim DNSM As String
        ' Same list match as in validation, starting at index 1; the CatchCha and CurAct resets
        ' below apply only to keys not in the list.
        For i = 1 To meshLstL.Count - 1
            If Comp_Lc_Nm() = meshLstL.Item(i) Then
                IsIn = True
                Exit For
            End If
        Next

        If IsIn = False Then
            If CatchCha = True Then
                Clear_Reg_L_Files()
                Set_Reg_L_Files_T()
                BobMarlies = True
                MsgBox("Your license number has been deactivated due to over use or abuse of company policy/terms of service. Your product has been reset to TRIAL MODE." & vbNewLine & vbNewLine & "If you feel this is an error please contact our support at (without quotations) 'support@vendor.example' .")
            End If

            If CurAct = False Then
                Clear_Reg_L_Files()
                Set_Reg_L_Files_T()
                BobMarlies = True
                MsgBox("Your license number has been deactivated due to over use or abuse of company policy/terms of service. Your product has been reset to TRIAL MODE." & vbNewLine & vbNewLine & "If you feel this is an error please contact our support at (without quotations) 'support@vendor.example' .")
            End If
        End If

        ' GetValue returns Nothing when the value is absent, which does not equal "0", so Form10
        ' is shown only when the registry explicitly holds "0".
        DNSM = My.Computer.Registry.GetValue(HotKey, "DNSM", Nothing)
        If UpdateAvaliable = True And DNSM = "0" Then

            Form10.Show()
            ' Places Form10's top-left corner at this form's centre, not centred over it.
            Form10.Location = New Drawing.Point(Me.Location.X + (Me.Width / 2), Me.Location.Y + (Me.Height / 2))
        End If

        ' These flags are reset after use, so the deactivation messages above show only once per
        ' load.
        BHammer = False
        CatchCha = False
        CurAct = True

        If (BobMarlies = False And Comp_Lc_Nm() = "TTRRIIAALL") Or (BobMarlies = False And Mid(Comp_Lc_Nm(), 5, 6) = "IIAALL") Then
            SuperSonic = True
        End If

        Try
            NameChecker()
        Catch ex As Exception
        End Try

        If BobMarlies = True Then
            MarleyWindow()
        End If

        Timer1.Enabled = True
        Timer1.Start()


        ' Columns must exist before rows are added; DTp gets its column here, ahead of both
        ' UpdateProfileList calls.
        DT2.Columns.Add("Quetsion", GetType(String))
        DT2.Columns.Add("Answer", GetType(String))

        DTp.Columns.Add("Profile Name", GetType(String))
        TrackBar1.Value = 11

        If AdminPass = "PASSWORD" Then
            MsgBox("The default Admin Password has not been set. Until the Admin Password is changed all privileges are unlocked." & vbNewLine & vbNewLine & "Please change the Admin Password and setup users by going to 'Settings' > 'Admin Controls'.")
            Label6.Text = "NO ACCOUNTS SET - ADMIN PASSWORD NOT CHANGE"
            LoggedIn = True
        End If

        updateTheFontSize()

        ' The first attempt can fail if the profiles source folder does not exist yet; it is
        ' retried after CreateNewSettingsFolder.
        Try
            UpdateProfileList()
        Catch ex As Exception
        End Try

        CreateNewSettingsFolder()
        CreateDefaults()

        Try
            UpdateProfileList()
        Catch ex As Exception
        End Try

        ' The script ID must be extracted and the download URL built before UpdateDT uses them;
        ' deleting the cached CSV first makes the local size 0, so the first download always runs.
        ExtractScriptID()
        deleteGoogleSheetFile()

        changeFormName()

        ConvertSheetToDownload()

        UpdateDT()

        firstrun = False
        Form12.Close()
    End Sub

    ''' <summary>
    ''' The parameters share names with the GoogleSettings and DTp fields and hide them, so only the
    ''' table passed in is filled.
    ''' </summary>
    Sub ListFoldersInDirectory(ByVal GoogleSettings As String, ByVal DTp As DataTable)
        Try
            ' Clears the existing rows in the DataTable
            DTp.Rows.Clear()

            ' Check if the specified directory exists
            If Not Directory.Exists(GoogleSettings) Then
                MessageBox.Show(String.Format("The directory '{0}' does not exist.", GoogleSettings), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Get a list of subdirectory paths within the specified directory
            Dim folders As String() = Directory.GetDirectories(GoogleSettings)

            ' Loop through each subdirectory path and add a new row to the DataTable with just the folder name
            For Each folder As String In folders
                Dim folderName As String = Path.GetFileName(folder)
                DTp.Rows.Add(folderName)
            Next
        Catch ex As Exception
            ' Handle any exceptions that occur
            MessageBox.Show(String.Format("An error occurred: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinds the grid before clearing DTp so it does not redraw during the rebuild;
    ''' Directory.GetDirectories throws if GoogleSettingsSource is missing, which both callers in
    ''' Form1_Load catch.
    ''' </summary>
    Public Sub UpdateProfileList()
        DataGridView3.DataSource = Nothing
        DTp.Clear()

        Dim folders As String() = Directory.GetDirectories(GoogleSettingsSource)

        For Each folder As String In folders
            Dim folderName As String = Path.GetFileName(folder)
            DTp.Rows.Add(folderName)
        Next
        DataGridView3.DataSource = DTp
        DataGridView3.Update()
        If DTp.Rows.Count > 0 Then
            DataGridView3.Rows.Item(0).Cells(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' CreateDirectory also creates any missing parent folders and does nothing if the folder
    ''' already exists.
    ''' </summary>
    Public Sub CreateNewSettingsFolder()

        If Not Directory.Exists(GoogleSheetDownloadLocation) Then
            Directory.CreateDirectory(GoogleSheetDownloadLocation)
        End If
        If Not Directory.Exists(GoogleSettingsSource) Then
            Directory.CreateDirectory(GoogleSettings)
        End If
        If Not Directory.Exists(ProfilesLocation) Then
            Directory.CreateDirectory(ProfilesLocation)
        End If

    End Sub

    Sub deleteGoogleSheetFile()
        If System.IO.File.Exists(GoogleSheetDownloadLocation & "\" & GoogleSheetName) Then
            System.IO.File.Delete(GoogleSheetDownloadLocation & "\" & GoogleSheetName)
        End If
    End Sub

    ''' <summary>
    ''' The recursive delete removes every profile subfolder along with the folder itself.
    ''' </summary>
    Sub deleteSettingsFolder()
        If Directory.Exists(GoogleSettings) Then
            ' Delete the folder and its contents
            Directory.Delete(GoogleSettings, True)
        End If
    End Sub

    ''' <summary>
    ''' LoggedIn gates both UpdateDT and Timer1_Tick, so logging out stops all later grid reloads
    ''' and polling.
    ''' </summary>
    Sub LogginIn(ByVal user As String, ByVal loggingIn As Boolean)
        If loggingIn = True Then
            Label6.Text = user
            LoggedIn = True
        Else
            Label6.Text = "Not Logged In"
            LoggedIn = False
        End If
    End Sub

    ''' <summary>
    ''' Downloads first, then clears DT; when not logged in it stops there, so DT stays empty and
    ''' the grid shows nothing.
    ''' </summary>
    Sub UpdateDT()

        DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)

        DT.Clear()

        If LoggedIn = False Then
            Exit Sub
        End If

        Dim isdownloaded As Boolean = False
        Try
            LoadCsvToDataTable(GoogleSheetDownloadLocation & "\" & GoogleSheetName, DT)
            isdownloaded = True
        Catch ex2 As Exception
            ' The retry download runs only if the remote size differs from the local file, so an
            ' unchanged but unreadable file is simply read again below.
            DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
        End Try
        If isdownloaded = False Then
            Try
                LoadCsvToDataTable(GoogleSheetDownloadLocation & "\" & GoogleSheetName, DT)
                isdownloaded = True
            Catch ex3 As Exception
            End Try
        End If

        DataGridView1.Refresh()

        ' Column sorting is turned off after each reload so the grid keeps the row order of the
        ' sheet.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Skips all work when not logged in or offline; with CheckBox8 ticked it polls every profile,
    ''' otherwise only the current one.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If LoggedIn = False Then
            Exit Sub
        End If

        If CheckForInternetConnection() = True Then
            If CheckBox8.Checked = True Then

                Dim pprofile As String = GoogleSettingsProfile
                Try
                    For i = 0 To DTp.Rows.Count - 1
                        ' Switches the current profile for each download, then restores the
                        ' original afterwards; an exception inside the loop skips that restore.
                        GoogleSettingsProfile = DTp.Rows(i)(0).ToString
                        updateSaveSettingsLocation()
                        AddingTo = GoogleSettingsProfile <> pprofile
                        DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
                    Next
                    GoogleSettingsProfile = pprofile
                    updateSaveSettingsLocation()

                Catch ex As Exception
                End Try
                ' Reset outside the Try so later downloads load DT again even if the loop throws.
                AddingTo = False

            Else

                DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
            End If

        End If
    End Sub
End Class

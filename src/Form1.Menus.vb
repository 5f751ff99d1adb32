' Handles the main form's menus and buttons: archiving and restoring the profiles and settings
' folders, the About box with its version check, font sizing, and pushing edits to the sheet.
' SaveZipUsers and AddDirectoryToZip write a password-protected archive of ProfilesLocation and
' then empty that folder. ReplaceDirectoryWithZip and AddToDirectoryFromZip unpack a chosen
' archive into a folder. The settings-load and profile-selection handlers then run the same chain
' of refresh calls: updateSaveSettingsLocation, deleteGoogleSheetFile, ExtractScriptID and
' UpdateDT. Most handlers do nothing unless LoggedIn is True, and every sheet edit is followed by
' deleteGoogleSheetFile.
Imports QRCoder
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports System.Net.WebRequestMethods
Imports File = System.IO.File
Imports System.IO.Compression
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.Common
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Release date text placed in the About message next to the version number.
    ''' </summary>
    Public LastDayUpdated As String
    ''' <summary>
    ''' Settings path; the settings load handler drops its last six characters to get the folder
    ''' that gets replaced.
    ''' </summary>
    Public SavedSettings As String
    ''' <summary>
    ''' Used as the password of the profiles archive written by SaveZipUsers.
    ''' </summary>
    Public GTPass As String
    ''' <summary>
    ''' Declared without a type, so it is an Object; ShowAboutPelneNia treats it as dotted version
    ''' text such as "1.3".
    ''' </summary>
    Public VersionNumber
    ''' <summary>
    ''' Full path of the archive SaveZipUsers creates, overwriting any file already there.
    ''' </summary>
    Public ProfileZipLocation As String
    ''' <summary>
    ''' One player instance shared by all playSound calls, so a new call replaces the sound already
    ''' set.
    ''' </summary>
    Dim Player2 As New WMPLib.WindowsMediaPlayer

    ''' <summary>
    ''' Archives ProfilesLocation into ProfileZipLocation, then deletes and recreates the folder
    ''' empty. If the archive fails, the catch shows the error and the folder is left as it was,
    ''' because the delete comes after the zip. A failed delete is ignored, so old profiles can
    ''' remain next to the archive.
    ''' </summary>
    Public Sub SaveZipUsers()
        Dim sourceDirectory As String = ProfilesLocation
        Dim zipFilePath As String = ProfileZipLocation
        Dim password As String = GTPass
        Try
            ' File.Create truncates an existing archive; the Using block closes the stream even
            ' when a file copy throws.
            Using zipStream As New ZipOutputStream(File.Create(zipFilePath))
                ' Level 9 is SharpZipLib's strongest compression.
                zipStream.SetLevel(9)
                ' With a password set, SharpZipLib encrypts each entry written after this point.
                zipStream.Password = password
                ' An empty parentFolder makes top-level files land at the archive root.
                AddDirectoryToZip(zipStream, sourceDirectory, String.Empty)
                ' Finish writes the central directory; without it the archive cannot be listed or
                ' opened.
                zipStream.Finish()
            End Using
            If Directory.Exists(ProfilesLocation) Then
                Try
                    Directory.Delete(ProfilesLocation, True)
                Catch ex As Exception
                End Try
            End If
            Directory.CreateDirectory(ProfilesLocation)
        Catch ex As Exception
            MessageBox.Show("Failed to create protected user file. Please contact support" + vbNewLine + vbNewLine + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every file under sourceDir as an entry named by its path relative to the first call,
    ''' recursing into subfolders. Empty folders get no entry. Files go in before subfolders at each
    ''' level.
    ''' </summary>
    Private Sub AddDirectoryToZip(ByVal zipStream As ZipOutputStream, ByVal sourceDir As String, ByVal parentFolder As String)
        Dim files As String() = Directory.GetFiles(sourceDir)
        Dim directories As String() = Directory.GetDirectories(sourceDir)

        ' Add the files to the root level
        For Each filePath In files
            ' Path.Combine of "" and "a.txt" gives "a.txt"; with parentFolder "sub" it gives
            ' "sub\a.txt".
            Dim entryName As String = Path.Combine(parentFolder, Path.GetFileName(filePath))
            ' Zip entry names use forward slashes, so "sub\a.txt" becomes "sub/a.txt"; deeper
            ' names built with backslashes are fixed here too.
            entryName = entryName.Replace("\", "/") ' Fix path separator
            Dim fi As New FileInfo(filePath)
            ' Size is taken from the file length before the data is copied, and the timestamp from
            ' the last write time.
            Dim entry As New ZipEntry(entryName) With {
                .DateTime = fi.LastWriteTime,
                .Size = fi.Length
            }
            zipStream.PutNextEntry(entry)
            Using fs As FileStream = fi.OpenRead()
                fs.CopyTo(zipStream)
            End Using
            ' Each entry must be closed before PutNextEntry starts the next one.
            zipStream.CloseEntry()
        Next

        ' Recursively add directories
        For Each subDirectory In directories
            ' Only the relative name is passed down; slashes are converted later, when each file's
            ' entry name is built.
            Dim entryName As String = Path.Combine(parentFolder, Path.GetFileName(subDirectory))
            AddDirectoryToZip(zipStream, subDirectory, entryName)
        Next
    End Sub
    ''' <summary>
    ''' Deletes the whole target folder before extracting. A file that does not open as a zip, or a
    ''' failed delete, aborts with nothing changed; an extraction that fails after that leaves the
    ''' folder empty.
    ''' </summary>
    Sub ReplaceDirectoryWithZip(googleSettingsPath As String)
        ' The dialog is disposed when the method leaves, including on each Exit Sub.
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "Zip files (*.zip)|*.zip"
            openFileDialog.Title = "Select a Zip File To Extract"
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim zipFilePath As String = openFileDialog.FileName
                If Not File.Exists(zipFilePath) Then
                    MessageBox.Show("The selected zip file does Not exist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Try
                    ' Opening and disposing the archive at once checks that it is a readable zip
                    ' before anything is deleted.
                    System.IO.Compression.ZipFile.OpenRead(zipFilePath).Dispose()
                Catch ex As Exception
                    MessageBox.Show($"An error occurred while extracting the zip file: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                If Directory.Exists(googleSettingsPath) Then
                    Try
                        Directory.Delete(googleSettingsPath, True)
                    Catch ex As Exception
                        MessageBox.Show("An Error occurred While deleting the settings: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try
                End If
                ' ExtractToDirectory needs the target folder to be free of clashing files; a fresh
                ' folder gives that.
                Directory.CreateDirectory(googleSettingsPath)

                Try
                    System.IO.Compression.ZipFile.ExtractToDirectory(zipFilePath, googleSettingsPath)
                    MessageBox.Show("Zip file successfully extracted to the target directory.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show($"An error occurred while extracting the zip file: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Unpacks a chosen archive on top of the existing folder without deleting anything first.
    ''' </summary>
    Sub AddToDirectoryFromZip(googleSettingsPath As String)
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "Zip files (*.zip)|*.zip"
            openFileDialog.Title = "Select a Zip File To Extract"
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim zipFilePath As String = openFileDialog.FileName
                If Not File.Exists(zipFilePath) Then
                    MessageBox.Show("The selected zip file does not exist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                If Not Directory.Exists(googleSettingsPath) Then
                    Directory.CreateDirectory(googleSettingsPath)
                End If

                Try
                    ' This overload throws an IOException when an entry's file already exists, and
                    ' entries written before the clash stay on disk.
                    System.IO.Compression.ZipFile.ExtractToDirectory(zipFilePath, googleSettingsPath)
                    MessageBox.Show("Zip file successfully extracted into the directory.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show($"An error occurred while extracting the zip file: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Locked when BobMarlies is True and refused unless LoggedIn; otherwise it replaces the
    ''' settings folder and rebuilds the form's state.
    ''' </summary>
    Private Sub LoadSettingsFromFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadSettingsFromFileToolStripMenuItem.Click
        If BobMarlies Then
            MsgBox("This feature is locked in trial mode.")
        Else
            If LoggedIn = True Then
                ' Mid keeps all but the last six characters, so a 20-character SavedSettings gives
                ' its first 14; it needs at least six characters, or Mid gets a negative length
                ' and throws.
                ReplaceDirectoryWithZip(Mid(SavedSettings, 1, SavedSettings.Length - 6))
                ' The refresh steps below run whether or not a zip was picked or the replace went
                ' through.
                updateSaveSettingsLocation()
                ' Timer1 stays stopped from here until every refresh step below has run, and is
                ' restarted at the end.
                Timer1.Stop()
                CreateNewSettingsFolder()
                CreateDefaults()
                ExtractScriptID()
                deleteGoogleSheetFile()
                changeFormName()
                ConvertSheetToDownload()
                UpdateDT()
                UpdateAllInForm1()
                Timer1.Start()
            Else
                MsgBox("You must first be logged in to access this.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Plays a WAV file expected in the application's startup folder; setting URL loads it and play
    ''' starts it.
    ''' </summary>
    Public Sub playSound()
        Player2.URL = Application.StartupPath + "\mixkit-uplifting-bells-notification-938.wav"
        Player2.controls.play()
    End Sub

    Public Sub Pullfrommeshlstl()
        ' Each call builds a new list and assigns it to meshLstL, so anything previously added to
        ' meshLstL is dropped.
        meshLstL = New List(Of String) From {
        "GTL126NFE9",
        "GTL1MEX2Y6",
        "GTL18Y6A8T",
        "GTL18A82MT",
        "GTL1UKFK7F",
        "GTL1EUP7FA",
        "GTL124NR28",
        "GTL1MCXA9U",
        "GTL1HM4MUP",
        "GTL13XC76C",
        "GTL1N6ARN8",
        "GTL19EJCZ6",
        "GTL1EY37R2",
        "GTL12F9R3X",
        "GTL1KP8AKJ",
        "GTL17YFMXE",
        "GTL1T7P7EA",
        "GTL1NFNTPY",
        "GTL19PXC8U",
        "GTL1UZ6YJF",
        "GTL1F8CHTA",
        "GTL1KRK3M8",
        "GTL172UMY4",
        "GTL1TJ38F2",
        "GTL1CT2TRM",
        "GTL1Z38C9H",
        "GTL1UAHYK6",
        "GTL1FJPH42",
        "GTL12TNTEY",
        "GTL1M3YEYJ",
        "GTL18A6Z8E",
        "GTL1CUCT3A",
        "GTL1Z4KCA7",
        "GTL1JCUYX4",
        "GTL16X386P",
        "GTL1262UFM",
        "GTL1ME9EZ8",
        "GTL18NHZ94",
        "GTL1TXFJT2",
        "GTL1E6N44M",
        "GTL1EJ3KTN",
        "GTL12T9639",
        "GTL1M38PM7",
        "GTL17AH9X3",
        "GTL13KPUFN",
        "GTL1N4YEPK",
        "GTL19CY297",
        "GTL1XM6AJ4",
        "GTL12EXEMH",
        "GTL1UNXZY6",
        "GTL1FY4JF2",
        "GTL137A6RM",
        "GTL1YPUZ9T",
        "GTL1TZT9UE",
        "GTL1C72U4A",
        "GTL1ZP8EN7",
        "GTL1KZ8ZYU",
        "GTL178FKHP",
        "GTL13HN6RA",
        "GTL1MRYPA8",
        "GTL182X2K4",
        "GTL1ZE8P9X",
        "GTL1KNHAKR",
        "GTL1FYFX4E",
        "GTL127NFE9",
        "GTL1MFY2Y7",
        "GTL18Z6A8T",
        "GTL1484XHN",
        "GTL1PFAH3A",
        "GTL19PK3A7",
        "GTL168TX6C",
        "GTL1RH2FFZ",
        "GTL1MR9RZX",
        "GTL182HA9H",
        "GTL1T9FYTC",
        "GTL1EJNH49",
        "GTL1J37AX6",
        "GTL16KEX73",
        "GTL1RUCFRN",
        "GTL1A4MR2J",
        "GTL1YCUCKF",
        "GTL1TKTYU3",
        "GTL1EU2HEZ",
        "GTL12493NK",
        "GTL1KCHMZF",
        "GTL1PXP7RC",
        "GTL1A6ZT38",
        "GTL1YN7CK6",
        "GTL1JY6YXR",
        "GTL147EHEN",
        "GTL1ZFM3P9",
        "GTL1KPUN96",
        "GTL17YTZJ3",
        "GTL1R73J4N",
        "GTL1CF94CK",
        "GTL1Z4MEA8",
        "GTL1KCUZX4",
        "GTL17X396P",
        "GTL1263UFM",
        "GTL1ME9E28",
        "GTL18NHZ96",
        "GTL1UYFJU2",
        "GTL1E7P64N",
        "GTL1JP7PYT",
        "GTL16ZE97E",
        "GTL1R7EURA",
        "GTL1CFME27",
        "GTL18PUZKU",
        "GTL1T84KUP",
        "GTL1EH36EA",
        "GTL12R9FN8",
        "GTL1M2H284",
        "GTL1F9HKJR",
        "GTL1ATZFAX",
        "GTL1Y372MJ",
        "GTL1JAFKXE",
        "GTL1EKEXF2",
        "GTL1ZTMFPY",
        "GTL1KAX29T",
        "GTL17KUKJF",
        "GTL1TU374A",
        "GTL1N49RCY",
        "GTL18CJAYU",
        "GTL1UMHM7P",
        "GTL1P6ZF2M",
        "GTL1AE82AH",
        "GTL17N7MU6",
        "GTL1RYE762",
        "GTL1C7MRNX",
        "GTL1ZPX3ZJ",
        "GTL1Z4ZREJ",
        "GTL1KC7CY7",
        "GTL16KFY83",
        "GTL1RUEHRZ",
        "GTL1C4M33K",
        "GTL18CXCKH",
        "GTL1UM4YX4",
        "GTL1EX3JEZ",
        "GTL12694PX",
        "GTL1XEJN8H",
        "GTL1R72HTN",
        "GTL1CFZ3C9",
        "GTL1YP8CM6",
        "GTL1JZFZ73",
        "GTL1E7EJFN",
        "GTL12FN42K",
        "GTL1MPXN97",
        "GTL17Z48K3",
        "GTL1383J4P",
        "GTL1YRKENU",
        "GTL1J9TZ7R",
        "GTL16JRJHC",
        "GTL1PT2429",
        "GTL1K38NAX",
        "GTL17AF9XR",
        "GTL1TKEK6N",
        "GTL1CTN6P9",
        "GTL1Z3XPZ7",
        "GTL14K4JT3",
        "GTL1PUC43Z",
        "GTL1A4KPMU",
        "GTL1XMT2XF",
        "GTL1RXRK7C",
        "GTL1C626PZ",
        "GTL1ZE8P2X",
        "GTL1KN79JR",
        "GTL16YFXUC",
        "GTL16ATAJE",
        "GTL1RK2XT2",
        "GTL1CU2FCY",
        "GTL1Z382MT",
        "GTL1UAFM7F",
        "GTL124NR2Y",
        "GTL1MCX39U",
        "GTL1HXEX4Z",
        "GTL1C6CFEM",
        "GTL1YEK3YH",
        "GTL1JNTM86",
        "GTL16Y37H2",
        "GTL1272H3M",
        "GTL1KE83AJ",
        "GTL17YHMXE",
        "GTL1T7F763",
        "GTL1EFNTPY",
        "GTL1JZ6M9U",
        "GTL148E7TP",
        "GTL1PHCH4K",
        "GTL1ARK3M8",
        "GTL1Y2UNY4",
        "GTL1T9T8FR",
        "GTL1CJ2TRM",
        "GTL183JMJT",
        "GTL1UKRYUE",
        "GTL1PUPH49",
        "GTL1A3Y4NY",
        "GTL1XA7NYT",
        "GTL1HK68HP",
        "GTL14UCTTA",
        "GTL1Z4M4A7",
        "GTL1PHZURZ",
        "GTL1ARYE9U",
        "GTL1X27ZKR",
        "GTL1R9EJ6C",
        "GTL1CTM4E9",
        "GTL1Z3KNZX",
        "GTL1JAUZ8R",
        "GTL16K3KTN",
        "GTL12T2639",
        "GTL1XAJZXF",
        "GTL1HKRJ63",
        "GTL13UZ4FZ",
        "GTL1Y4YFZK",
        "GTL1JC729F",
        "GTL16XEKTC",
        "GTL12EMEC8",
        "GTL1KNXZY6",
        "GTL1FY4K7R",
        "GTL137A6RN",
        "GTL1NFAF2J",
        "GTL19PJ2K6",
        "GTL1UYRKU3",
        "GTL1P7P6EN",
        "GTL1AFZPNK",
        "GTL17ZFKHP",
        "GTL1THNXRA",
        "GTL1MRNF38",
        "GTL182X2MU",
        "GTL1U94KXR",
        "GTL1FJ36FM",
        "GTL12TARP9",
        "GTL1X3J396",
        "GTL1MFYRNY",
        "GTL18PXA8T",
        "GTL1UZ4XHN",
        "GTL1P7AH3A",
        "GTL19PK3C7",
        "GTL1XZJMXU",
        "GTL1H8RY7P",
        "GTL14H2HPM",
        "GTL1ZRZ328",
        "GTL1EJPH42",
        "GTL12TY3CX",
        "GTL1X3XCYJ",
        "GTL1HA4Y7E",
        "GTL13UCHR9",
        "GTL1N4A42Y",
        "GTL19AJNKT",
        "GTL1EU3H6P",
        "GTL1KC8CZH",
        "GTL17MFYH4"
    }
    End Sub
    ''' <summary>
    ''' Form12 is visible and centered only while ShowAboutPelneNia runs its registry and server
    ''' calls, then it is hidden.
    ''' </summary>
    Private Sub AboutToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem1.Click
        Form12.Show()
        TheCenter(Form12)
        ShowAboutPelneNia()
        Form12.Hide()
    End Sub
    ''' <summary>
    ''' Builds the About text and shows it in Form11.Label1, checking for a newer version first when
    ''' online. All errors in the check are swallowed, and the message is still built from whatever
    ''' values were reached.
    ''' </summary>
    Sub ShowAboutPelneNia()
        Dim NewVersion As String = VersionNumber
        Dim newVersionAlert As String
        Dim Message As String
        Try
            ' Reads VERB from the registry key held in HotKey; a missing value gives Nothing.
            Dim RegVERB As String = My.Computer.Registry.GetValue(HotKey, "VERB", Nothing)
            Dim RegVersionNumber As String = VersionNumber
            If CheckForInternetConnection() = True Then
                ' Offline, NewVersion keeps the running VersionNumber, so no update can be
                ' flagged.
                NewVersion = AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 0)
                Try
                    ' Dots are stripped and a "1" is appended before conversion to Double, so
                    ' "1.2.3" becomes "1231"; text that cannot convert throws into the inner
                    ' catch.
                    Dim dblVERB As Double = Replace(RegVERB, ".", "") & 1
                    Dim dblRegVersionNumber As Double = Replace(RegVersionNumber, ".", "") & 1
                    Dim dblNewVersion As Double = Replace(NewVersion, ".", "") & 1
                    ' Example: VERB "1.2", current "1.3", server "1.4" give 121, 131, 141. The
                    ' first three tests fail and 141 > 131 sets UpdateAvaliable. The two empty
                    ' branches only stop later tests from running.
                    If dblVERB > dblRegVersionNumber Then
                        CatchCha = True
                    ElseIf dblVERB > dblNewVersion Then
                    ElseIf dblRegVersionNumber > dblNewVersion Then
                    ElseIf dblNewVersion > dblRegVersionNumber Then
                        ' Nothing here sets UpdateAvaliable back to False, so once set it stays
                        ' set for later calls.
                        UpdateAvaliable = True
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
        newVersionAlert = ProgramName
        Message = ""
        ' The up-to-date text is the default; it is replaced below when an update is flagged.
        Message = vbNewLine & vbNewLine & "You are currently updated to the latest version of " & ProgramName & ". If you would like to see details about " & ProgramName & " visit our website at 'www.selmemex.example' by clicking the '" & ProgramName & " Webpage' button below." & vbNewLine & vbNewLine & "If you would like to download a backup copy of latest version please use the 'Download Latest Version' button below."
        If UpdateAvaliable = True Then
            ' AccessServer is called again with 7, and its result is shown as what the latest
            ' version offers.
            Message = vbNewLine & vbNewLine & "The latest version offers: " & AccessServer(ProgramNameSent, Comp_Lc_Nm_with_dash, 7) & vbNewLine & " If you would like to see details about the latest version (v" & NewVersion & ") please visit our website at 'www.selmemex.example' by clicking the '" & ProgramName & " Webpage' button below." & vbNewLine & "If you would like to download the latest version (v" & NewVersion & ") please use the 'Download Latest Version' button below."
        End If
        If SuperSonic = True Then
            ' Appended to whichever message was chosen above, so it shows in both the up-to-date
            ' and the update cases.
            Message = Message & vbNewLine & vbNewLine & "You are currently running a stolen version of this software. Because of this, some of the data created has been completely fabricated. Have a nice day."
        End If
        Dim MessageToBoard As String = ProgramName & " is a licensed product of SelmeMex, LLC." & vbNewLine & vbNewLine & "Your current version is " & ProgramName & " v" & VersionNumber & "." & "Date of release of this version: " & LastDayUpdated & "." & Message & vbNewLine & vbNewLine & "For more information about this product and our Terms Of Use please email our support at 'support@selmemex.example'."
        Form11.Show()
        Form11.Label1.Text = (MessageToBoard)
    End Sub
    ''' <summary>
    ''' Clears the sheet value at the grid's current cell by sending an empty string; it needs a
    ''' current cell, as CurrentCell is used without a check.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If LoggedIn = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SendValueToSheet(DataGridView1.CurrentCell.RowIndex, DataGridView1.CurrentCell.ColumnIndex, "")
        ' Deleting the local sheet file after the edit makes it get fetched again with the change.
        deleteGoogleSheetFile()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Form5 opens only when the typed text equals AdminPass; any other entry, or Cancel, just
    ''' closes the prompt.
    ''' </summary>
    Private Sub CreateManageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateManageToolStripMenuItem.Click
        Dim PassCheck As String = InputBox("Please enter the Admin password:" & vbNewLine & vbNewLine & "DEFAULT ADMIN PASSWORD IS:" & vbNewLine & "PASSWORD", "Password Check")
        If PassCheck = AdminPass Then
            Form5.Show()
        End If
    End Sub

    Private Sub LoginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoginToolStripMenuItem.Click
        Form6.Show()
    End Sub

    ''' <summary>
    ''' Clears the data table and the login flag; the grid is refreshed so the emptied table shows.
    ''' </summary>
    Private Sub LogoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogoutToolStripMenuItem.Click
        Label6.Text = "Not Logged In"
        DT.Clear()
        LoggedIn = False
        DataGridView1.Update()
    End Sub

    ''' <summary>
    ''' Sends TextBox1's text to the current cell's row and column of the sheet, then empties the
    ''' box for the next entry.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If LoggedIn = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SendValueToSheet(DataGridView1.CurrentCell.RowIndex, DataGridView1.CurrentCell.ColumnIndex, TextBox1.Text)
        deleteGoogleSheetFile()
        TextBox1.Text = ""
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    ''' <summary>
    ''' Uses the track bar value directly as the point size for grid text and both labels.
    ''' </summary>
    Public Sub updateTheFontSize()
        ' Font needs a size above zero, so the track bar's minimum must be at least 1.
        Dim newFontSize As Single = TrackBar1.Value


        DataGridView2.DefaultCellStyle.Font = New Font(DataGridView2.DefaultCellStyle.Font.FontFamily, newFontSize)


        ' New rows get twice the font size, while the loop below sets existing rows to 1.5 times;
        ' at 12 that is 24 and 18.
        DataGridView2.RowTemplate.Height = newFontSize * 2

        ' Without turning auto-sizing off, the grid would recompute row heights and override the
        ' fixed ones set here.
        DataGridView2.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


        For Each row As DataGridViewRow In DataGridView2.Rows
            row.Height = newFontSize * 1.5
        Next
        ' Label3 takes Label4's family and style on purpose, so both labels look alike.
        Label3.Font = New Font(Label4.Font.FontFamily, newFontSize, Label4.Font.Style)
        Label4.Font = New Font(Label4.Font.FontFamily, newFontSize, Label4.Font.Style)
        Label4.Update()
        DataGridView2.Invalidate()

    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        updateTheFontSize()
    End Sub

    Private Sub SplitContainer1_Panel2_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Paint

    End Sub
    ''' <summary>
    ''' Gives the first two columns a 2:3 split of the grid width.
    ''' </summary>
    Private Sub AdjustColumnWidths()
        Try
            ' A width of 503 gives 100, and the columns become 200 and 300.
            Dim column_width As Integer = DataGridView2.Width \ 5
            ' With fewer than two columns the indexing throws and the catch leaves widths
            ' unchanged.
            DataGridView2.Columns(0).Width = column_width * 2
            DataGridView2.Columns(1).Width = column_width * 3
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DataGridView2_Paint(sender As Object, e As PaintEventArgs) Handles DataGridView2.Paint

    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AdjustColumnWidths()
    End Sub

    ''' <summary>
    ''' Mirrors the selected cell's text in Label3; no current cell, or a value CStr cannot convert
    ''' such as DBNull, lands in the catch and clears the label.
    ''' </summary>
    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged
        Try
            Label3.Text = CStr(DataGridView2.CurrentCell.Value)
        Catch ex As Exception
            Label3.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the sheet as CSV to a path the user picks, then always fetches the default copy
    ''' again.
    ''' </summary>
    Private Sub SaveCurrentTicketSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveCurrentTicketSheetToolStripMenuItem.Click
        Try
            Using saveFileDialog As New SaveFileDialog()
                ' Configure the SaveFileDialog properties
                saveFileDialog.Filter = "CSV files (*.csv)|*.csv" ' Specify the filter to show only CSV files
                saveFileDialog.Title = "Save CSV File"
                saveFileDialog.FileName = "MyFile.csv" ' Default file name

                ' Show the dialog and get the response
                If saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Get the selected file path
                    Dim selectedFilePath As String = saveFileDialog.FileName

                    ' Extract the directory and file name
                    Dim saveDirectory As String = System.IO.Path.GetDirectoryName(selectedFilePath) & "\"
                    Dim fileName As String = System.IO.Path.GetFileName(selectedFilePath)

                    DownloadUrlDocument(GoogleSheetDownload, saveDirectory, fileName)
                Else

                End If
            End Using
        Catch ex As Exception

        End Try
        ' Runs even when the dialog is cancelled or the save throws, refreshing the copy at
        ' GoogleSheetDownloadLocation.
        DownloadUrlDocument(GoogleSheetDownload, GoogleSheetDownloadLocation, GoogleSheetName)
    End Sub
    Public Sub SaveCSVFile()

    End Sub
    Private Sub HowToSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HowToSetupToolStripMenuItem.Click
        MsgBox("To get started, create a Google Form and head over to " & ProgramName & " > Settings > Update Profile. From here, fill in all information and use the 'Help' buttons for assistance. " & vbNewLine & vbNewLine & "You then should setup profiles.")
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
    End Sub
    ''' <summary>
    ''' Switching profiles sets firstrun and overwriteChime to True for the whole reload and clears
    ''' them at the end.
    ''' </summary>
    Private Sub DataGridView3_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView3.SelectionChanged
        firstrun = True
        Me.Cursor = Cursors.WaitCursor
        overwriteChime = True
        If DataGridView3.SelectedCells.Count > 0 Then
            ' The null-conditional call gives Nothing for an empty cell instead of throwing.
            GoogleSettingsProfile = DataGridView3.SelectedCells(0).Value?.ToString
            ' The profile is stored first, then the same refresh order used after loading settings
            ' follows.
            updateSaveSettingsLocation()
            deleteGoogleSheetFile()
            ExtractScriptID()
            UpdateDT()
        Else
            'No Items Listed
        End If
        overwriteChime = False
        Me.Cursor = Cursors.Default
        firstrun = False
    End Sub
End Class

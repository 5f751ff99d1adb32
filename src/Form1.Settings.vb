Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public SEA_ServerName_smtp As String
    Public SEA_EmailAddress As String
    Public SEA_Password As String
    Public SEA_FromName As String
    Public SEA_Port As String
    Public SEA_DefaultSubject As String
    Public SEA_DecaultBody As String
    Public SEA_UnCompleteBody As String

    Public CompletedColumnCheck As String
    Public CompleteFound As Boolean
    Public CompleteColumnNumber As Integer
    Public CompleteDateNumber As Integer
    Public CompleteNotesNumber As Integer

    ''' <summary>
    ''' The settings files of a profile folder, one value each, as Form2's Save writes them.
    ''' </summary>
    ReadOnly SettingsFiles As String() = {"GoogleSheetScriptURL.txt", "GoogleSheetURL.txt", "GoogleFormURL.txt",
        "SEA_ServerName_smtp.txt", "SEA_EmailAddress.txt", "SEA_Password.txt", "SEA_FromName.txt", "SEA_Port.txt",
        "SEA_DefaultSubject.txt", "SEA_DecaultBody.txt", "SEA_UnCompleteBody.txt",
        "Admin Email 1.txt", "Admin Email 2.txt", "Admin Email 3.txt"}

    ''' <summary>
    ''' The program's fixed values and folders. Everything lies under SavedSettings, whose parent is
    ''' SavedSettings less its last 6 characters ("\Saved"), where Load Settings From File extracts
    ''' a backup. Registry values that are missing get their defaults.
    ''' </summary>
    Sub Set_Reg_default()
        ProgramName = "G-Tickets"
        VersionNumber = "1.0.0"
        CurMajorVersion = 1
        LastDayUpdated = "12/15/2026"
        HotKey = "HKEY_CURRENT_USER\Software\SelmeMex\G-Tickets"
        PurchasePage = "https://www.selmemex.example"
        DaysForSubscription = 365
        GTPass = "G-Tickets Users"

        SavedSettings = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "G-Tickets", "Saved")
        GoogleSettingsSource = Path.Combine(SavedSettings, "Profiles") & Path.DirectorySeparatorChar
        ProfilesLocation = Path.Combine(SavedSettings, "Users")
        ProfileZipLocation = Path.Combine(SavedSettings, "Users.zip")
        GoogleSheetDownloadLocation = Path.Combine(SavedSettings, "Sheets") & Path.DirectorySeparatorChar
        If GoogleSettingsProfile = "" Then GoogleSettingsProfile = "Default"
        updateSaveSettingsLocation()

        For Each value In RegistryDefaults()
            If My.Computer.Registry.GetValue(HotKey, value.Key, Nothing) Is Nothing Then
                My.Computer.Registry.SetValue(HotKey, value.Key, value.Value)
            End If
        Next
        Check_Reg_L_Files()
    End Sub

    Function RegistryDefaults() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"DNSM", "0"}, {"VERB", VersionNumber}, {"AdminPass", "PASSWORD"}}
    End Function

    Sub Reset_Reg_Default()
        For Each value In RegistryDefaults()
            My.Computer.Registry.SetValue(HotKey, value.Key, value.Value)
        Next
    End Sub

    ''' <summary>
    ''' Reads back what Set_Reg_default keeps in the registry and sets the licence flags that the
    ''' load checks to their normal state.
    ''' </summary>
    Sub Pull_Reg()
        AdminPass = My.Computer.Registry.GetValue(HotKey, "AdminPass", "PASSWORD")
        CatchCha = False
        BHammer = False
        CurAct = True
    End Sub

    ''' <summary>
    ''' Makes the current profile folder and writes the settings files it lacks, then reads them.
    ''' </summary>
    Sub CreateDefaults()
        Directory.CreateDirectory(GoogleSettings)
        For Each settingsFile In SettingsFiles
            SaveFile(GoogleSettings, settingsFile, If(settingsFile = "SEA_Port.txt", "25", ""))
        Next
        ReadSettings()
    End Sub

    Sub ReadSettings()
        GoogleSheetScriptURL = ReadFile(GoogleSettings, "GoogleSheetScriptURL.txt")
        GoogleSheetURL = ReadFile(GoogleSettings, "GoogleSheetURL.txt")
        GoogleFormURL = ReadFile(GoogleSettings, "GoogleFormURL.txt")
        SEA_ServerName_smtp = ReadFile(GoogleSettings, "SEA_ServerName_smtp.txt")
        SEA_EmailAddress = ReadFile(GoogleSettings, "SEA_EmailAddress.txt")
        SEA_Password = ReadFile(GoogleSettings, "SEA_Password.txt")
        SEA_FromName = ReadFile(GoogleSettings, "SEA_FromName.txt")
        SEA_Port = ReadFile(GoogleSettings, "SEA_Port.txt")
        SEA_DefaultSubject = ReadFile(GoogleSettings, "SEA_DefaultSubject.txt")
        SEA_DecaultBody = ReadFile(GoogleSettings, "SEA_DecaultBody.txt")
        SEA_UnCompleteBody = ReadFile(GoogleSettings, "SEA_UnCompleteBody.txt")
        AdminEmail1 = ReadFile(GoogleSettings, "Admin Email 1.txt")
        AdminEmail2 = ReadFile(GoogleSettings, "Admin Email 2.txt")
        AdminEmail3 = ReadFile(GoogleSettings, "Admin Email 3.txt")
        CheckBox2.Text = AdminEmail1
        CheckBox3.Text = AdminEmail2
        CheckBox4.Text = AdminEmail3
    End Sub

    ''' <summary>
    ''' Points the settings and the local sheet at GoogleSettingsProfile. Each profile keeps its own
    ''' CSV file, so that the timer can compare every profile's sheet with its last download.
    ''' </summary>
    Sub updateSaveSettingsLocation()
        GoogleSettings = GoogleSettingsSource & GoogleSettingsProfile & "\"
        GoogleSheetName = GoogleSettingsProfile & ".csv"
        CompleteFound = False
        ReadSettings()
        ConvertSheetToDownload()
    End Sub

    ''' <summary>
    ''' Copies the profile folder to a new profile named after it ("Name Copy", "Name Copy 2", ...).
    ''' </summary>
    Sub DuplicateFolder(profileFolder As String)
        Dim copyName As String = GoogleSettingsProfile & " Copy"
        Dim copyNumber As Integer = 1
        While Directory.Exists(GoogleSettingsSource & copyName)
            copyNumber += 1
            copyName = GoogleSettingsProfile & " Copy " & copyNumber
        End While
        Directory.CreateDirectory(GoogleSettingsSource & copyName)
        For Each settingsFile In Directory.GetFiles(profileFolder)
            File.Copy(settingsFile, GoogleSettingsSource & copyName & "\" & Path.GetFileName(settingsFile))
        Next
        UpdateProfileList()
    End Sub
End Class

' Edits one settings profile whose values live in shared fields on Form1. Form2_Load copies those
' fields into the text boxes, and Button1 copies them back through UpdateFormDec. Button1 then
' either creates a new profile folder under Form1.GoogleSettingsSource or renames the current one,
' writes each setting to its own text file there and refreshes Form1. ClearAllIn2 switches the
' form into create-new mode, and CreatingNew carries that choice to Button1. QR helpers render a
' URL as a JPEG, and test-email buttons send through Form1.SendEmail.
Imports System.IO
Imports QRCoder

Public Class Form2
    ''' <summary>
    ''' False means Button1 edits the profile at Form1.GoogleSettings, and True means it creates a
    ''' new folder. Only ClearAllIn2 sets it to True, and nothing in this form sets it back to
    ''' False.
    ''' </summary>
    Private CreatingNew As Boolean = False

    Private Sub TextBox1_Click(sender As Object, e As EventArgs) Handles TextBox1.Click

    End Sub
    ''' <summary>
    ''' Renders the URL as a QR code and lets the user choose where to save it as JPEG. Blank or
    ''' whitespace input returns without any message. Cancelling the dialog saves nothing, but the
    ''' QR objects are still disposed afterwards.
    ''' </summary>
    Sub SaveQRCodeFromURL(url As String)
        Try
            ' Input validation
            If String.IsNullOrWhiteSpace(url) Then
                Return
            End If

            Dim qrGenerator As New QRCoder.QRCodeGenerator()
            Dim qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(url, QRCoder.QRCodeGenerator.ECCLevel.Q)
            Dim qrCode As New QRCoder.QRCode(qrCodeData)
            ' Each QR module is drawn as a 20-pixel square, so the bitmap size grows with the
            ' amount of data in the URL.
            Dim qrCodeImage As Bitmap = qrCode.GetGraphic(20)

            Using saveFileDialog As New SaveFileDialog()
                saveFileDialog.Filter = "JPEG Image|*.jpg"
                saveFileDialog.Title = "Save QR Code"
                saveFileDialog.FileName = "QRCode.jpg"

                If saveFileDialog.ShowDialog() = DialogResult.OK Then
                    qrCodeImage.Save(saveFileDialog.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    ' Hands the saved file to Process.Start so it opens right after being written.
                    Process.Start(saveFileDialog.FileName)
                End If
            End Using
            ' Disposal comes after the Using block, so it runs whether the dialog was accepted or
            ' cancelled. An exception raised earlier jumps to the Catch and skips these calls.
            qrCodeImage.Dispose()
            qrCode.Dispose()
            qrCodeData.Dispose()
            qrGenerator.Dispose()

        Catch ex As Exception
            MessageBox.Show("An error occurred saving image. Please contact support." & vbCrLf & vbCrLf & ": " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the QR code to QR.jpg inside the current profile folder and opens it. The path is
    ''' built by plain concatenation, so Form1.GoogleSettings must end with a separator, as Button1
    ''' ensures by appending a backslash.
    ''' </summary>
    Sub ShowQRCodeFromURL(url As String)
        Try
            ' Input validation
            If String.IsNullOrWhiteSpace(url) Then
                Return
            End If
            ' The old image is deleted first. If the delete fails, for example because another
            ' program holds the file, the method reports it and stops before generating anything.
            If File.Exists(Form1.GoogleSettings & "QR.jpg") Then
                Try
                    File.Delete(Form1.GoogleSettings & "QR.jpg")
                Catch ex As Exception
                    MsgBox("The QR Code is already opened somewhere.")
                    Exit Sub
                End Try
            End If
            Dim qrGenerator As New QRCoder.QRCodeGenerator()
            Dim qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(url, QRCoder.QRCodeGenerator.ECCLevel.Q)
            Dim qrCode As New QRCoder.QRCode(qrCodeData)
            Dim qrCodeImage As Bitmap = qrCode.GetGraphic(20)

            Using qrFile As New FileStream(Form1.GoogleSettings & "QR.jpg", FileMode.Create)
                qrCodeImage.Save(qrFile, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using
            qrCodeImage.Dispose()
            qrCode.Dispose()
            qrCodeData.Dispose()
            qrGenerator.Dispose()
            ' The file is opened only after its stream has closed and the bitmap is disposed, so
            ' the viewer sees a complete file.
            Process.Start(Form1.GoogleSettings & "QR.jpg")
        Catch ex As Exception
            MessageBox.Show("An error occurred saving image. Please contact support." & vbCrLf & vbCrLf & ": " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Checks characters only, not whether a folder with that name exists. An empty string contains
    ''' no invalid characters and returns True, so callers must reject empty names themselves, as
    ''' Button1 does.
    ''' </summary>
    Function IsDirectoryNameValid(inputText As String) As Boolean
        ' Define invalid characters
        Dim invalidChars As Char() = Path.GetInvalidFileNameChars()

        ' Convert the inputText to an array of characters and check each one
        For Each ch As Char In inputText
            If invalidChars.Contains(ch) Then
                Return False
            End If
        Next

        ' If no invalid characters were found, return true
        Return True
    End Function
    ''' <summary>
    ''' Returns False for an invalid character, for a missing profile root, or when a sibling folder
    ''' already has the name. The name match ignores case, so "Sales" is rejected if "sales" exists.
    ''' </summary>
    Function IsDirectoryNameValidAndAvailable(inputText As String) As Boolean
        ' Define invalid characters
        Dim invalidChars As Char() = Path.GetInvalidFileNameChars()

        ' Convert the inputText to an array of characters and check each one
        For Each ch As Char In inputText
            If invalidChars.Contains(ch) Then
                Return False
            End If
        Next

        ' If no invalid characters were found, check if directory exists
        If Not IO.Directory.Exists(Form1.GoogleSettingsSource) Then
            Return False
        End If
        ' Check if a directory with the same name already exists
        Dim directories As String() = IO.Directory.GetDirectories(Form1.GoogleSettingsSource)
        For Each directory As String In directories
            If String.Equals(IO.Path.GetFileName(directory), inputText, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
        Next
        ' If we reach this point, the name is valid and unique
        Return True
    End Function
    ''' <summary>
    ''' Returns True only when this call actually created the folder. An existing folder and a
    ''' failed create both return False, which Button1 reports as an error, so uniqueness has to be
    ''' checked before calling this.
    ''' </summary>
    Function CreateDirectoryIfNotExists(directoryPath As String) As Boolean
        Try
            ' Check if the directory does not exist
            If Not IO.Directory.Exists(directoryPath) Then
                ' Create the directory
                IO.Directory.CreateDirectory(directoryPath)
                Return True ' Directory was created
            End If
            Return False ' Directory already exists
        Catch ex As Exception
            ' Handle any errors that occurred while creating the directory
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only after a successful move. If the old folder is missing, control falls past
    ''' End Try, and the function returns its default value, False.
    ''' </summary>
    Function RenameDirectory(oldDirectoryPath As String, newDirectoryPath As String) As Boolean
        Try
            ' Check if the old directory exists
            If IO.Directory.Exists(oldDirectoryPath) Then
                ' Rename the directory if the new directory does not exist
                If Not IO.Directory.Exists(newDirectoryPath) Then
                    IO.Directory.Move(oldDirectoryPath, newDirectoryPath)
                    Return True ' Directory was renamed
                Else
                    Return False ' New directory already exists
                End If
            End If

        Catch ex As Exception
            ' Handle any errors that occurred while renaming the directory
            Return False
        End Try
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Check TextBox13 is not empty
        If TextBox13.Text = "" Then
            MsgBox("You need to have a unique name for the G-Tickets profile.")
            Exit Sub
        End If

        ' Only one of renamed and created gets set. renamed is for editing an existing profile and
        ' created for a new one, and the other stays False.
        If CreatingNew Then
            ' Check the directory name is not already in use
            If IsDirectoryNameValidAndAvailable(TextBox13.Text) = False Then
                MsgBox("You need to have a unique name for the G-Tickets profile.")
                Exit Sub
            End If
        Else
            If IsDirectoryNameValid(TextBox13.Text) = False Then
                MsgBox("You need to have a unique name for the G-Tickets profile.")
                Exit Sub
            End If
        End If
        ' Form1's fields are overwritten with the box values before any folder work, so they keep
        ' the new values even when the create or rename below fails.
        UpdateFormDec()
        ' Initialize boolean variables
        Dim renamed As Boolean = False
        Dim created As Boolean = False

        Dim dir_origin As String = Form1.GoogleSettings
        ' With a source of "C:\P\" and the name "Main", this gives "C:\P\Main\". The trailing
        ' backslash matters, because the settings files are appended to this path by name.
        Dim dir_destination As String = Form1.GoogleSettingsSource & TextBox13.Text & "\"

        ' Call functions and store their returns
        If Not CreatingNew Then
            ' An unchanged name makes both strings equal, so nothing is moved. A case-only change
            ' such as "main" to "Main" still differs as a string. On a case-insensitive file
            ' system, RenameDirectory then sees the target as existing and returns False.
            If Not dir_origin = dir_destination Then
                renamed = RenameDirectory(Form1.GoogleSettings, Form1.GoogleSettingsSource & TextBox13.Text & "\")
            Else
                renamed = True
            End If
        Else
            created = CreateDirectoryIfNotExists(Form1.GoogleSettingsSource & TextBox13.Text & "\")
        End If
        ' Check the condition
        If created Or renamed Then
            ' GoogleSettings is pointed at the new folder first, so every OverwriteFile call below
            ' writes there, not to the old path.
            Form1.GoogleSettings = Form1.GoogleSettingsSource & TextBox13.Text & "\"
            Form1.OverwriteFile(Form1.GoogleSettings, "GoogleSheetScriptURL.txt", Form1.GoogleSheetScriptURL)
            Form1.OverwriteFile(Form1.GoogleSettings, "GoogleSheetURL.txt", Form1.GoogleSheetURL)
            Form1.OverwriteFile(Form1.GoogleSettings, "GoogleFormURL.txt", Form1.GoogleFormURL)

            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_ServerName_smtp.txt", Form1.SEA_ServerName_smtp)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_EmailAddress.txt", Form1.SEA_EmailAddress)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_Password.txt", Form1.SEA_Password)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_FromName.txt", Form1.SEA_FromName)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_Port.txt", Form1.SEA_Port)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_DefaultSubject.txt", Form1.SEA_DefaultSubject)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_DecaultBody.txt", Form1.SEA_DecaultBody)
            Form1.OverwriteFile(Form1.GoogleSettings, "SEA_UnCompleteBody.txt", Form1.SEA_UnCompleteBody)

            Form1.OverwriteFile(Form1.GoogleSettings, "Admin Email 1.txt", Form1.AdminEmail1)
            Form1.OverwriteFile(Form1.GoogleSettings, "Admin Email 2.txt", Form1.AdminEmail2)
            Form1.OverwriteFile(Form1.GoogleSettings, "Admin Email 3.txt", Form1.AdminEmail3)

            ' Keeps Form1's admin checkbox labels matching the addresses just saved.
            Form1.CheckBox2.Text = Form1.AdminEmail1
            Form1.CheckBox3.Text = Form1.AdminEmail2
            Form1.CheckBox4.Text = Form1.AdminEmail3

            ' The whole refresh sequence runs with Timer1 stopped, and the timer restarts only
            ' after UpdateDT, just before this form closes.
            Form1.Timer1.Stop()
            Form1.UpdateProfileList()
            Form1.ExtractScriptID()
            Form1.deleteGoogleSheetFile()
            Form1.changeFormName()
            Form1.ConvertSheetToDownload()
            Form1.UpdateDT()
            Form1.Timer1.Start()
            Me.Close()
        Else
            ' Reached when the create or rename returned False, including when the name already
            ' exists or the old folder is missing.
            MsgBox("Error creating user profile. Please make sure you have correct access privileges to directory folder.")
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form for a new profile: it blanks every field but refills the three admin
    ''' addresses from Form1. Form2_Load refills all boxes when the form first loads, so this only
    ''' takes effect if it runs after loading. CreatingNew stays True either way.
    ''' </summary>
    Sub ClearAllIn2()
        TextBox13.Text = ""
        TextBox2.Text = ""
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        RichTextBox1.Text = ""
        RichTextBox2.Text = ""
        TextBox9.Text = Form1.AdminEmail1
        TextBox10.Text = Form1.AdminEmail2
        TextBox11.Text = Form1.AdminEmail3
        TextBox12.Text = ""
        CreatingNew = True

    End Sub
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reloads Form1's fields from disk first, so the boxes show stored values rather than
        ' unsaved edits.
        Form1.ReadSettings()
        TextBox13.Text = Form1.GoogleSettingsProfile
        TextBox2.Text = Form1.GoogleSheetScriptURL
        TextBox1.Text = Form1.GoogleSheetURL

        TextBox3.Text = Form1.SEA_ServerName_smtp
        TextBox4.Text = Form1.SEA_EmailAddress
        TextBox5.Text = Form1.SEA_Password
        TextBox6.Text = Form1.SEA_FromName
        TextBox7.Text = Form1.SEA_Port
        TextBox8.Text = Form1.SEA_DefaultSubject
        RichTextBox1.Text = Form1.SEA_DecaultBody
        RichTextBox2.Text = Form1.SEA_UnCompleteBody

        TextBox9.Text = Form1.AdminEmail1
        TextBox10.Text = Form1.AdminEmail2
        TextBox11.Text = Form1.AdminEmail3

        TextBox12.Text = Form1.GoogleFormURL

    End Sub
    ''' <summary>
    ''' Mirrors the mapping in Form2_Load, except for the profile name in TextBox13, which Button1
    ''' turns into a folder path instead.
    ''' </summary>
    Sub UpdateFormDec()
        Form1.GoogleSheetScriptURL = TextBox2.Text
        Form1.GoogleSheetURL = TextBox1.Text
        Form1.GoogleFormURL = TextBox12.Text

        Form1.SEA_ServerName_smtp = TextBox3.Text
        Form1.SEA_EmailAddress = TextBox4.Text
        Form1.SEA_Password = TextBox5.Text
        Form1.SEA_FromName = TextBox6.Text
        Form1.SEA_Port = TextBox7.Text
        Form1.SEA_DefaultSubject = TextBox8.Text
        Form1.SEA_DecaultBody = RichTextBox1.Text
        Form1.SEA_UnCompleteBody = RichTextBox2.Text

        Form1.AdminEmail1 = TextBox9.Text
        Form1.AdminEmail2 = TextBox10.Text
        Form1.AdminEmail3 = TextBox11.Text
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form3.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form4.Show()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Uses the box contents rather than saved settings, so unsaved edits to the address and to
        ' RichTextBox1's body can be tested.
        Form1.SendEmail(TextBox9.Text, "This is a test email from " & Form1.ProgramName, RichTextBox1.Text)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form1.SendEmail(TextBox10.Text, "This is a test email from " & Form1.ProgramName, RichTextBox1.Text)

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Form1.SendEmail(TextBox11.Text, "This is a test email from " & Form1.ProgramName, RichTextBox1.Text)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Uses the form URL as currently typed in TextBox12, even if it has not been saved.
        SaveQRCodeFromURL(TextBox12.Text)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Form7.Show()
    End Sub
End Class

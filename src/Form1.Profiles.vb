' Menu handlers on the main form for working with settings profiles: editing, zipping a backup,
' reloading, deleting, duplicating, and saving or showing a QR code for GoogleFormURL. Most
' profile actions first check LoggedIn, or show a trial-mode message when BobMarlies is True.
' Reloading and deleting both end in UpdateAllInForm1, which runs a fixed sequence of refresh
' steps while Timer1 is stopped. Delete and duplicate set firstrun and submitDisSound to True for
' the duration of their work and clear them afterwards.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports QRCoder
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' URL handed to Form2 for both the save and show QR code actions; nothing here assigns it.
    ''' </summary>
    Public GoogleFormURL As String

    ''' <summary>
    ''' Holds designer components and is released in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Profile Settings"


    Private Sub EditGTicketsProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditGTicketsProfileToolStripMenuItem.Click
        If LoggedIn = True Then
            Form2.Show()

        Else
            MsgBox("You must first be logged in to access this.")
        End If
    End Sub
    Private Sub DataGridView3_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick

    End Sub


    Private Sub BackupGTicketsProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupGTicketsProfileToolStripMenuItem.Click
        If LoggedIn = True Then
            ' Zips the GoogleSettings folder, passing GoogleSettingsProfile as the second
            ' argument.
            SaveFolderAsZip(GoogleSettings, GoogleSettingsProfile)

        Else
            MsgBox("You must first be logged in to access this.")
        End If
    End Sub

    Private Sub LoadGTicketsProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadGTicketsProfileToolStripMenuItem.Click
        If BobMarlies = True Then
            MsgBox("This feature is locked in trial mode.")
        Else
            ' Timer1 is stopped before the login check and restarted on both branches, so it does
            ' not tick while the form refreshes.
            Timer1.Stop()
            If LoggedIn = True Then
                UpdateAllInForm1()
                Timer1.Start()
            Else
                MsgBox("You must first be logged in to access this.")
            End If
            Timer1.Start()
        End If
    End Sub


    ''' <summary>
    ''' The refresh steps run in the order listed with Timer1 off throughout, so no tick falls
    ''' between two steps.
    ''' </summary>
    Sub UpdateAllInForm1()
        Timer1.Stop()

        updateTheFontSize()
        UpdateProfileList()
        updateSaveSettingsLocation()
        CreateNewSettingsFolder()
        CreateDefaults()
        CreateGoogleSheetChangeUrl()
        ExtractScriptID()
        deleteGoogleSheetFile()
        changeFormName()
        ConvertSheetToDownload()
        UpdateDT()

        Timer1.Start()
    End Sub

    Private Sub DeleteGTicketsProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteGTicketsProfileToolStripMenuItem.Click
        If BobMarlies = True Then
            MsgBox("This feature is locked in trial mode.")
        Else

            firstrun = True

            submitDisSound = True
            updateSaveSettingsLocation()
            ' The Boolean result is ignored, so the refresh below runs whether the user confirmed,
            ' declined or the delete failed.
            DeleteDirectoryWithConfirmation(GoogleSettings)

            UpdateAllInForm1()


            submitDisSound = False

            firstrun = False
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the folder exists, the user answers Yes and the recursive delete
    ''' succeeds. A missing folder returns False without any prompt. The prompt names
    ''' GoogleSettingsProfile rather than directoryPath.
    ''' </summary>
    Function DeleteDirectoryWithConfirmation(directoryPath As String) As Boolean
        If Directory.Exists(directoryPath) Then
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete the Profile: " & GoogleSettingsProfile & "?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If result = DialogResult.Yes Then
                Try
                    ' True removes all subfolders and files. On any exception the error is shown
                    ' and the function returns False.
                    Directory.Delete(directoryPath, True)
                    MessageBox.Show("Profile deleted successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Catch ex As Exception
                    MessageBox.Show($"An error occurred while deleting the directory: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    Private Sub CreateQRCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateQRCodeToolStripMenuItem.Click
        ' Unlike the profile actions, neither QR code handler checks LoggedIn or BobMarlies.
        Form2.SaveQRCodeFromURL(GoogleFormURL)
    End Sub

    Private Sub ShowQRCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowQRCodeToolStripMenuItem.Click
        Form2.ShowQRCodeFromURL(GoogleFormURL)
    End Sub

    Private Sub DuplicateGTicketsProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicateGTicketsProfileToolStripMenuItem.Click
        If BobMarlies = True Then
            MsgBox("This feature is locked in trial mode.")
        Else
            ' Uses the same flag bracketing as delete, but calls no UpdateAllInForm1 afterwards.
            firstrun = True

            submitDisSound = True
            DuplicateFolder(GoogleSettings)

            submitDisSound = False

            firstrun = False
        End If
    End Sub

#End Region

#Region "Instructions"

    Private Sub ActivationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivationToolStripMenuItem.Click
        Form9.Show()
    End Sub


#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

''' <summary>
''' Help on the Google Form link: it keeps Form3's close button and shows where to copy the link,
''' what 'Create QR' saves, and why the form should collect email addresses.
''' </summary>
Public Class Form7
    Inherits Form3

    ' Form3's help window, with this link's text.
    Public Sub New()
        Label1.Text = "Open the Google Form that users fill in to raise a ticket, click Send, choose the link and copy it (https://docs.google.com/forms/d/e/FORM_ID/viewform), then paste it here." & vbNewLine & vbNewLine & "'Create QR' saves a QR code of this link, for posting where users can scan it. Let the form collect the user's email address so that the completion emails reach them."
        Text = "Help - Google Form Link"
    End Sub
End Class

''' <summary>
''' Help on the sheet share link: it keeps Form3's close button and gives the label text on making
''' the answer sheet readable by link, since the tickets are fetched from it.
''' </summary>
Public Class Form4
    Inherits Form3

    ' Form3's help window, with this link's text.
    Public Sub New()
        Label1.Text = "Open the Google Sheet that collects the form's answers, click Share, set General access to 'Anyone with the link' as Viewer, then copy the link and paste it here." & vbNewLine & vbNewLine & "It has the form https://docs.google.com/spreadsheets/d/SHEET_ID/edit?usp=sharing. The tickets are downloaded as CSV from it."
        Text = "Help - Sheet Share Link"
    End Sub
End Class

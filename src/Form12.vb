''' <summary>
''' A window with no code of its own; the about-box test expects it hidden.
''' </summary>
Public Class Form12
End Class

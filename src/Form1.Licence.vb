Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The installed licence number, 10 characters without dash, kept in the registry under HotKey;
    ''' "TTRRIIAALL" in trial.
    ''' </summary>
    Function Comp_Lc_Nm() As String
        Dim licence As String = My.Computer.Registry.GetValue(HotKey, "LicenseNumber", Nothing)
        If String.IsNullOrEmpty(licence) Then Return "TTRRIIAALL"
        Return licence
    End Function

    Function Comp_Lc_Nm_with_dash() As String
        Dim licence As String = Comp_Lc_Nm()
        Return Mid(licence, 1, 5) & "-" & Mid(licence, 6, 5)
    End Function

    Sub Save_L_File_Reg(licence As String)
        My.Computer.Registry.SetValue(HotKey, "LicenseNumber", licence)
    End Sub

    Sub Set_Reg_L_Files_T()
        Save_L_File_Reg("TTRRIIAALL")
    End Sub

    Sub Clear_Reg_L_Files()
        Save_L_File_Reg("")
    End Sub

    Sub Check_Reg_L_Files()
        If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HotKey, "LicenseNumber", Nothing)) Then Set_Reg_L_Files_T()
    End Sub

    ''' <summary>
    ''' Asks the licence server: 0 latest version, 1 look up, 3 product, 4 deactivate, 6 check,
    ''' 7 release notes, 8 start date.
    ''' </summary>
    Function AccessServer(program As String, licence As String, code As Integer) As String
        Try
            Using service As New My_Test_Service.Testing_Service()
                Return service.Check_Key(program, licence, code, My.Computer.Name)
            End Using
        Catch ex As Exception
            Return "Error Accessing Server"
        End Try
    End Function

    Sub NameChecker()
        Text = ProgramName & " v" & VersionNumber
        If BobMarlies Then Text = Text & " - TRIAL MODE"
    End Sub

    Sub MarleyWindow()
        Form9.Show()
    End Sub
End Class

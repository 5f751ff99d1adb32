''' <summary>
''' Drives the license activation window: it reads the installed license state from Form1, shows
''' trial or licensed instructions, and lets the user open the purchase page, activate a typed key
''' or deactivate the installed one. Activation and deactivation both strip dashes from the typed
''' key and look it up in Form1.meshLstL. When the key is not listed, they check it with the server
''' through Form1.AccessServer. They then write or reset the stored license through Form1. Form12 is
''' shown and centered while this work runs and is closed before each message that ends the work. A
''' successful change ends with RunCMDCom scheduling a relaunch, followed by Application.Restart.
''' </summary>
Public Class Form9
    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim local_var_uc As String
        ' Comp_Lc_Nm returns the trial marker string when no license is installed, so every
        ' handler branches on this comparison.
        local_var_uc = Form1.Comp_Lc_Nm()
        Dim Instruc As String = ""
        If local_var_uc = "TTRRIIAALL" Then
            Instruc = "Thank you for evaluating the " & Form1.ProgramName & " trial. If you would like to purchase a license please click the button below to be directed to our purchase page. If you have previously purchased a license please enter the 10 character code into the boxes below:"
        Else
            Instruc = "Thank you for purchasing " & Form1.ProductName & ". If you would like to purchase a new license please click the purchase link below. If you would like to deactivate your current license for activation on another machine, please input your license again and click the deactivate button.

Our subscription licenses do not stack or combine.Each license will be valid for 365 days fron the purchase date. 

Days remaining on this product is " & Form1.DaysRemaining & "."
        End If
        Label1.Text = Instruc
        Text = Form1.ProgramName & " v" & Form1.VersionNumber & " Activation Window"
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the PurchasePage target with the shell's default handler, such as the browser for
        ' a web address.
        System.Diagnostics.Process.Start(Form1.PurchasePage)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim local_var_uc As String
        local_var_uc = Form1.Comp_Lc_Nm()
        Dim Instruc As String = ""
        If local_var_uc = "TTRRIIAALL" Then
            Instruc = "You are currently using the Trial version of this software. To purchase the full version please follow the purchase link in the current window."
        Else
            ' For a licensed install, the dashed form of the installed key is put into the box so
            ' it can be deactivated without retyping.
            TextBox1.Text = Form1.Comp_Lc_Nm_with_dash
            Instruc = "If you would like to deactivate this license for use on another computer please click the 'Deactivate' link in the current window.

If you would like to purchase a new lisense please click the purchase button in the current window."
        End If
        MsgBox(Instruc)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim MadeItThrough As Boolean = False
        Dim local_var_uc As String
        local_var_uc = Form1.Comp_Lc_Nm()
        ' Activation is only allowed from trial; an installed license must first be deactivated
        ' with Button4.
        If local_var_uc = "TTRRIIAALL" Then

        Else
            MsgBox("License number '" & Form1.Comp_Lc_Nm_with_dash & "' is currently installed on this machine. If you would like to use another number on this machine please deactivate the current license and enter a new one.")
            Exit Sub
        End If


        ' Dashes are dropped wherever they were typed, so 'GTA3X-ABCDE' and 'GTA3XABCDE' both
        ' become 'GTA3XABCDE'; this form is what the keys list and Save_L_File_Reg receive.
        Dim MeshedTextBox As String = Replace(TextBox1.Text, "-", "")
        If MeshedTextBox = "" Then
            MsgBox("Please make sure that the license you wish to activate is correctly typed in the avaliable boxes.")
            Exit Sub
        End If
        Try
            ' The fourth character is read as a hex digit: '3' gives 3 and 'A' gives 10. When it
            ' is below CurMajorVersion the prefix test is skipped here; otherwise the key must
            ' start with GTA, GTL or GTP. A character that is not hex makes CInt throw, and the
            ' Catch reports a key for another version.
            If CInt("&H" & Mid(TextBox1.Text, 4, 1)) < Form1.CurMajorVersion Then

            Else
                If Mid(TextBox1.Text, 1, 3) = "GTA" Or Mid(TextBox1.Text, 1, 3) = "GTL" Or Mid(TextBox1.Text, 1, 3) = "GTP" Then

                Else
                    MsgBox("The license number you entered is for another version of this software.")
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            MsgBox("The license number you entered is for another version of this software.")
            Exit Sub
        End Try
        Dim InKeysList As Boolean = False
        ' Linear search of Form1.meshLstL from index 0; a match lets activation proceed offline
        ' and without a server lookup.
        For iv = 0 To Form1.meshLstL.Count - 1
            If Form1.meshLstL.Item(iv) = MeshedTextBox Then
                InKeysList = True
                Exit For

            End If
        Next
        ' Form12 stays open from here on, so each later exit closes it first, inside an empty Try
        ' so a failed close does not block the message.
        Form12.Show()
        Form1.TheCenter(Form12)
        ' Without a connection, only keys found in the list may continue.
        If Form1.CheckForInternetConnection() = False Then
            If InKeysList = False Then
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("Please connect to the internet to activate your license.")
                Exit Sub
            Else

            End If
        End If
        If InKeysList = True Then
            ' A listed key is saved straight away with no server call.
            Form1.Save_L_File_Reg(MeshedTextBox)
            Try
                Form12.Close()
            Catch ex As Exception

            End Try
            MsgBox("Your license file " & Form1.Comp_Lc_Nm_with_dash & " has been saved and validated. The application will now close to finish the activation process. Upon restart your software will be activated.")

            MadeItThrough = True
        Else
            Dim ServerResp As String
            Dim ProductVar As String
            ' The prefix picks the product name sent to the server: GTP adds ' P', GTA sends the
            ' plain name, and any other prefix leaves ProgramNameSent as it already was. For these
            ' two prefixes a version digit below CurMajorVersion is rejected here.
            If Mid(TextBox1.Text, 1, 3) = "GTP" Then
                If CInt("&H" & Mid(TextBox1.Text, 4, 1)) < Form1.CurMajorVersion Then
                    Try
                        Form12.Close()
                    Catch ex As Exception

                    End Try
                    MsgBox("The license number you entered is for another version of this software.")
                    Exit Sub
                Else
                    Form1.ProgramNameSent = Form1.ProgramName & " P"
                End If

            ElseIf Mid(TextBox1.Text, 1, 3) = "GTA" Then
                If CInt("&H" & Mid(TextBox1.Text, 4, 1)) < Form1.CurMajorVersion Then
                    Try
                        Form12.Close()
                    Catch ex As Exception

                    End Try
                    MsgBox("The license number you entered is for another version of this software.")
                    Exit Sub
                Else
                    Form1.ProgramNameSent = Form1.ProgramName
                End If
            End If
            ' The key is rebuilt as two five-character halves, so 'GTA3XABCDE' is sent as
            ' 'GTA3X-ABCDE'; a response that is empty or the error string counts as not found.
            ServerResp = Form1.AccessServer(Form1.ProgramNameSent, Mid(MeshedTextBox, 1, 5) & "-" & Mid(MeshedTextBox, 6, 5), 1)
            If ServerResp = "" Or ServerResp = "Error Accessing Server" Then
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("The license you entered was not found in our database. Please retype the key and try again. If you feel this is an error please email our support at (without quotations) 'support@vendor.example'.")
            Else

                ' The key is saved first so that the mode 3 call can send the dashed form read
                ' back through Comp_Lc_Nm_with_dash.
                Form1.Save_L_File_Reg(MeshedTextBox)
                ProductVar = Form1.AccessServer(Form1.ProgramNameSent, Form1.Comp_Lc_Nm_with_dash, 3)
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("Your license file " & Form1.Comp_Lc_Nm_with_dash & " has been saved and validated. The application will now close to finish the activation process. Upon restart your software will be activated.")
                MadeItThrough = True
            End If
        End If
        If MadeItThrough = True Then
            Dim CMDFile As String = Application.ExecutablePath
            ' A hidden cmd waits through two pings, about one second, and then starts the
            ' executable again with the /C argument.
            RunCMDCom("ping 127.0.0.1 -n 2 > nul && start """" """ & CMDFile & """ /C", "/C", False)
            Application.Restart()
        End If
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SuccessConfirm As Boolean = False
        Dim local_var_uc As String
        local_var_uc = Form1.Comp_Lc_Nm()
        Dim Instruc As String = ""
        ' An empty box means the installed license; in trial there is nothing to deactivate.
        If TextBox1.Text = "" Then
            If local_var_uc = "TTRRIIAALL" Then
                MsgBox("You are currently using the Trial version of this software. To purchase the full version please follow the purchase link in the current window.")
                Exit Sub
            Else
                TextBox1.Text = Form1.Comp_Lc_Nm_with_dash
            End If
        End If
        Dim MeshedTextBox As String = Replace(TextBox1.Text, "-", "")
        Dim formCustNum As String = Form1.Comp_Lc_Nm_with_dash
        ' Only the first character of VersionNumber is taken, so '3.2' is shown as series v3.
        Dim MajorVers As String = Mid(Form1.VersionNumber, 1, 1)
        Dim Answer As Integer = MessageBox.Show("You have selected to deactivate your current license with the number of '" & formCustNum & "'. Doing so will reset this product back to TRIAL MODE and will allow this license to be used on another installation of " & Form1.ProgramName & " version series v" & MajorVers & "." & vbNewLine & vbNewLine & "Do you wish to continue?", "Deactivate License", MessageBoxButtons.YesNo)
        ' 7 is DialogResult.No; any other answer continues.
        If Answer = 7 Then
            Exit Sub ' you push "NO"
        Else

        End If
        Form12.Show()
        Form1.TheCenter(Form12)
        Dim InKeysList As Boolean = False
        If Form1.CheckForInternetConnection() = False Then
            ' Offline, deactivation is allowed only for a key found in meshLstL; this scan starts
            ' at index 1.
            For i = 1 To Form1.meshLstL.Count - 1
                If Form1.meshLstL.Item(i) = MeshedTextBox Then
                    InKeysList = True
                    Exit For

                End If
            Next
            If InKeysList = False Then
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("Please connect to the internet to deactivate your license.")
                Exit Sub
            End If
        End If

        ' When the key is not listed, the server is used, and the typed key must match the
        ' installed one once dashes are removed.
        If InKeysList = False Then 'BYPASS WEB ACTION
            Dim ComparedL_Nm As String = Form1.Comp_Lc_Nm()
            If MeshedTextBox = ComparedL_Nm Then

            Else
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("The license entered does not match the license installed on this machine. Please verify the license numbers and try again.")
                Exit Sub
            End If
            If Mid(Form1.Comp_Lc_Nm(), 1, 3) = "GTP" Then
                Form1.ProgramNameSent = Form1.ProgramName & " P"
            Else
                Form1.ProgramNameSent = Form1.ProgramName
            End If
            Dim ServerResp As String
            ' The mode 6 lookup must succeed before the mode 4 call and the reset to trial by
            ' Set_Reg_L_Files_T.
            ServerResp = Form1.AccessServer(Form1.ProgramNameSent, Form1.Comp_Lc_Nm_with_dash, 6)
            If ServerResp = "" Or ServerResp = "Error Accessing Server" Then
                Try
                    Form12.Close()
                Catch ex As Exception

                End Try
                MsgBox("The license you entered was not found in our database. Please retype the key and try again. If you feel this is an error please email our support at (without quotations) 'support@vendor.example'.")
            Else

                Form1.AccessServer(Form1.ProgramNameSent, Form1.Comp_Lc_Nm_with_dash, 4) 'METHOD OF DEACTIVATION

                Form1.Set_Reg_L_Files_T()
                Dim ReturnedVar As String = Form1.AccessServer(Form1.ProgramNameSent, Form1.Comp_Lc_Nm_with_dash, 1)

                ' The result message is shown unless the final mode 1 call returns empty while
                ' ServerResp holds the error string.
                If ReturnedVar = "" And ServerResp = "Error Accessing Server" Then

                Else
                    Try
                        Form12.Close()
                    Catch ex As Exception

                    End Try

                    MsgBox("Your license file " & TextBox1.Text & " has been deactivated. You may now use this license on another machine." & vbNewLine & vbNewLine & "The program will now close to finish product deactivation. Upon restart the software will be in TRIAL MODE.")
                    SuccessConfirm = True
                End If
            End If
        Else
            ' A listed key is reset locally with no server call.
            Form1.Set_Reg_L_Files_T()
            Try
                Form12.Close()
            Catch ex As Exception

            End Try
            MsgBox("Your license file " & TextBox1.Text & " has been deactivated. You may now use this license on another machine." & vbNewLine & vbNewLine & "The program will now close to finish product deactivation. Upon restart the software will be in TRIAL MODE.")
            SuccessConfirm = True
        End If
        ' Every path that did not exit early reaches this point, and Form12 is closed again here
        ' in case a branch left it open.
        Me.Cursor = Cursors.Default
        Try
            Form12.Close()
        Catch ex As Exception

        End Try
        If SuccessConfirm = True Then
            Dim CMDFile As String = Application.ExecutablePath
            ' Three pings give roughly a two-second wait before the relaunch.
            RunCMDCom("ping 127.0.0.1 -n 3 > nul && start """" """ & CMDFile & """ /C", "/C", False)
            Application.Restart()

        End If
    End Sub
    ''' <summary>
    ''' Runs command through a hidden cmd.exe; permanent picks /K to keep the shell open or /C to
    ''' end it after the command. arguments is appended after command, so the callers' extra '/C'
    ''' lands at the end of the command line.
    ''' </summary>
    Sub RunCMDCom(command As String, arguments As String, permanent As Boolean)
        Dim cmd As Process = New Process()
        Dim cmdStartInfo As ProcessStartInfo = New ProcessStartInfo()
        cmdStartInfo.Arguments = " " + If(permanent = True, "/K", "/C") + " " + command + " " + arguments
        cmdStartInfo.FileName = "cmd.exe"
        cmdStartInfo.WindowStyle = ProcessWindowStyle.Hidden
        cmd.StartInfo = cmdStartInfo
        cmd.Start()
    End Sub

    Private Sub Form9_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub
End Class

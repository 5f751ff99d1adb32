Imports System.Threading

' Runs every test body on one thread with a message loop, as the program runs: the forms'
' default instances (My.Forms) belong to the thread that first asks for them.
Module UI
    Private host As Control

    Sub Run(body As Action)
        If host Is Nothing Then host = StartLoop()
        Dim failure As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            body()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Function StartLoop() As Control
        Dim ready As New ManualResetEvent(False)
        Dim loopHost As Control = Nothing
        Dim loopThread As New Thread(Sub()
                                         loopHost = New Control()
                                         loopHost.CreateControl()
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.IsBackground = True
        loopThread.Start()
        ready.WaitOne()
        Return loopHost
    End Function
End Module

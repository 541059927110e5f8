Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Under Mono the quit message that closing the main form posts goes to the form's
        ''' destroyed window and is lost, so frmAuth closing itself after a refused sign-in would
        ''' leave the program running: once the message loop is idle, a closed main form ends it.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            AddHandler System.Windows.Forms.Application.Idle,
                Sub()
                    If MainForm IsNot Nothing AndAlso MainForm.IsDisposed Then
                        ApplicationContext.MainForm = Nothing
                        System.Windows.Forms.Application.ExitThread()
                    End If
                End Sub
        End Sub

    End Class

End Namespace

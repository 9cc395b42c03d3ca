Namespace My

    Partial Friend Class MyApplication

        ' The program ends once its main window has closed: the e-mail queue ends with it.
        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Email.EmailQueueShutdown()
        End Sub

    End Class

End Namespace

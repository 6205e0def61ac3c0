' When a second launch occurs, each of its command-line arguments is passed to
' Bench.Main.CommandLineOpen, one call per argument.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            For Each strFile As String In e.CommandLine
                My.Forms.Bench.Main.CommandLineOpen(strFile)
            Next
        End Sub

    End Class

End Namespace

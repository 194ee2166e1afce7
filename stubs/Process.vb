' Stand-in for System.Diagnostics.Process, compiled into the program only off Windows: Mono's
' Process.Start(document) fails with "Access denied", its shell execute never reaching xdg-open.
' Start hands the file to xdg-open, the desktop's opener, with backslashes mapped as MONO_IOMAP does.
Namespace Global.System.Diagnostics
    Friend Class Process
        Public Shared Sub Start(fileName As String)
            Microsoft.VisualBasic.Interaction.Shell("xdg-open """ & fileName.Replace("\"c, "/"c) & """")
        End Sub
    End Class
End Namespace

Namespace My

    Partial Friend Class MyApplication

        ' Started as <folder>\gui\SpringFilterGUI.exe (AbRunGUI's Springs results), Mono takes the
        ' folder before the first backslash for the program's own: ZedGraph.dll is then looked for
        ' beside the program.
        Private Function BesideProgram(ByVal sender As Object, ByVal e As System.ResolveEventArgs) As Reflection.Assembly
            Dim dll As String = IO.Path.Combine(Info.DirectoryPath, New Reflection.AssemblyName(e.Name).Name & ".dll")
            If IO.File.Exists(dll) Then Return Reflection.Assembly.LoadFrom(dll)
            Return Nothing
        End Function

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf BesideProgram
        End Sub
    End Class

End Namespace

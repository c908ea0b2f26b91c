' Stand-in for Microsoft.VisualBasic.Interaction.Shell: Mono's Shell finds a program given by a relative
' name only when it has the execute bit, which files unpacked from update.zip lack; a full path needs none.
' Style is not applied.
Module ShellStandIn
    Function Shell(ByVal PathName As String, ByVal Style As AppWinStyle) As Integer
        Return Process.Start(IO.Path.GetFullPath(PathName)).Id
    End Function
End Module

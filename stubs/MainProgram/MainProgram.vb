' Stand-in for the main program that the updater installs and starts: names itself and its folder.
Module MainProgram
    Sub Main()
        Console.WriteLine("Populous Value Studio 2012 (stand-in) runs in " & Environment.CurrentDirectory)
    End Sub
End Module

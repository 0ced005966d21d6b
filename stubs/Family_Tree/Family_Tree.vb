' Stand-in for the main application, Family_Tree.exe, a separate program that cannot be had here.
' The importer starts it after an import; it says that it started, and in which folder, and ends.
Module Family_Tree
    Sub Main()
        Console.WriteLine("Family_Tree started in " & Environment.CurrentDirectory)
    End Sub
End Module

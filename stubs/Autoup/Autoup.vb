' Stand-in for the updater Autoup.exe, built only off Windows; not part of the program and it
' updates nothing. It prints the arguments it was given on one line and exits 0.
Module Autoup

    Function Main(ByVal args As String()) As Integer
        Console.WriteLine(String.Join(" ", args))
        Return 0
    End Function

End Module

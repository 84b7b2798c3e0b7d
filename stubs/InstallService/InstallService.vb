' Stand-in for InstallService.exe, the product's service installer, which is another program and
' not in this repository. It only says what it is.
Module InstallService
    Sub Main()
        Console.WriteLine("InstallService stand-in: the service installer is not part of this repository.")
    End Sub
End Module

''' <summary>
''' Declares only a private module name string and no routines.
''' </summary>
Module modProcesses
    Private msModuleName As String = "modProcesses"


End Module

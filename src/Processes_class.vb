Public Class Processes_class
End Class

''' <summary>
''' Starts the program as its own process would, for the jobs that end that process: it prints
''' every dialog that the program shows, answers it with OK, and closes the window once shown.
''' </summary>
Public Module ChildProgram
    Public Sub Main()
        Dim run As New ProgramRun With {.Echo = True}
        run.RunMain()
    End Sub
End Module

' Stand-in for one member of Visual Basic's run-time library, Interaction.AppActivate by process
' id: under Mono it throws for an id that no process ever had, but not for a process that the
' program started with Shell and that has since exited, as it does on Windows. Compiled into the
' program, where a module of its own namespace comes before the project's import of
' Microsoft.VisualBasic.
Friend Module RunTimeStandIns
    ''' <summary>
    ''' Throws ArgumentException where no running process has the id, an exited one included;
    ''' otherwise activates it as the run-time library does.
    ''' </summary>
    Sub AppActivate(ByVal ProcessId As Integer)
        If Process.GetProcessById(ProcessId).HasExited Then Throw New ArgumentException("Process '" & ProcessId & "' was not found.")
        Interaction.AppActivate(ProcessId)
    End Sub
End Module

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("welveVel.Tests")>

''' <summary>
''' The remote-execution module's start: the module host for the engine, and the Engine timer every
''' second (stopped while it runs).
''' </summary>
Module Program
    Sub Main()
        Dim timer As New System.Timers.Timer(1000)
        AddHandler timer.Elapsed, Sub()
                                      timer.Enabled = False
                                      Engine.timer3()
                                      timer.Enabled = True
                                  End Sub
        AsynchronousSocketListener.StartListening()
        EyeShareExecuteServer.writelog(1, "brilaVik Execute Server Started, Version " & EyeShareExecuteServer.BuildNumber)
        timer.Enabled = True
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

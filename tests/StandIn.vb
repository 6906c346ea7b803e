Imports System.Diagnostics
Imports System.IO
Imports System.Threading

''' <summary>
''' Starts the event-server stand-in (stubs/EventServer) on a port of its own for one test, types
''' commands into it and stops it at the end.
''' </summary>
Friend Class StandIn
    Implements IDisposable

    ''' <summary>
    ''' Shared across instances; the base is 54400 plus the process id Mod 1000, e.g. id 12345 gives
    ''' 54745, so the first instance gets 54746.
    ''' </summary>
    Private Shared intSlobodenPort As Integer = 54400 + Process.GetCurrentProcess.Id Mod 1000
    ''' <summary>
    ''' Interlocked.Increment gives each instance a distinct port even when tests construct
    ''' instances on several threads.
    ''' </summary>
    ReadOnly Property Port As Integer = Interlocked.Increment(intSlobodenPort)
    Private procServer As Process
    Private ReadOnly listRedovi As New List(Of String)

    Sub New(Optional ByVal blnStart As Boolean = True)
        If blnStart Then Start()
    End Sub

    Sub Start()
        ' The executable path is wrapped in quotes so a base directory with spaces stays one
        ' argument; the port is the second argument.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EventServer.exe") & """ " & Port) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        procServer = Process.Start(psi)
        ' A Nothing line means the output stream has ended, so it is skipped rather than stored.
        AddHandler procServer.OutputDataReceived, Sub(s, e)
                                                      SyncLock listRedovi
                                                          If e.Data IsNot Nothing Then listRedovi.Add(e.Data)
                                                      End SyncLock
                                                  End Sub
        ' The handler is attached before reading starts, so no early line such as "listening" is
        ' missed.
        procServer.BeginOutputReadLine()
        WaitFor("listening")
    End Sub

    ''' <summary>
    ''' Types a command and waits for the stand-in to answer ok.
    ''' </summary>
    Sub Command(ByVal strKomanda As String)
        ' The "ok" lines are counted before writing, so an earlier ok cannot satisfy this
        ' command's wait.
        Dim intPred As Integer = Redovi.Count(Function(r) r = "ok")
        procServer.StandardInput.WriteLine(strKomanda)
        Assert.True(Wait(Function() Redovi.Count(Function(r) r = "ok") > intPred, 5), "no ok for " & strKomanda & ": " & String.Join(" | ", Redovi))
    End Sub

    Function Redovi() As String()
        SyncLock listRedovi
            ' Returns a copy, so callers can enumerate it while the handler keeps adding lines.
            Return listRedovi.ToArray
        End SyncLock
    End Function

    Sub WaitFor(ByVal strPocetok As String)
        Assert.True(Wait(Function() Redovi.Any(Function(r) r.Contains(strPocetok)), 20), "stand-in never said " & strPocetok)
    End Sub

    Shared Function Wait(ByVal fnUslov As Func(Of Boolean), ByVal intSekundi As Integer) As Boolean
        Dim dtKraj As Date = Now.AddSeconds(intSekundi)
        ' Polls every 50 ms; the final check after the loop still counts a condition that became
        ' true at the deadline.
        Do Until fnUslov() OrElse Now > dtKraj
            Thread.Sleep(50)
        Loop
        Return fnUslov()
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        ' An instance made with blnStart False and never started has no process, so Dispose does
        ' nothing.
        If procServer IsNot Nothing AndAlso Not procServer.HasExited Then procServer.Kill()
    End Sub
End Class

Imports System.IO
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly attribute above runs tests one at a time, which the shared gRaoTermo form and
''' DialogCloser's scan of all open forms rely on.
''' </summary>
Public Class TestStart

    <Fact>
    Sub TheProgramStartsAndStaysUp()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Http.exe")
        ' Runs the built program under mono as its own process.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
        Try
            Thread.Sleep(4000)
            ' Still running after four seconds counts as a successful start.
            Assert.False(p.HasExited)
        Finally
            ' Killed only if still running, so cleanup leaves an already-finished process alone.
            If Not p.HasExited Then Process.GetProcessById(p.Id).Kill()
        End Try
    End Sub

End Class

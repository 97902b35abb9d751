Imports System.Diagnostics
Imports Xunit

' The program started as its users start it, in its own process under the display, the mouse played with xdotool.
Public Class ProgramTests

    Private window As String

    Private Shared Function Run(ByVal file As String, ByVal args As String) As Process
        Return Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    Private Function StartProgram() As Process
        Dim program = Run("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sigplusvbnetlcd45demo.exe") & """")
        Dim search = Run("timeout", "30 xdotool search --sync --name ""LCD 4x5 Demo""")
        window = search.StandardOutput.ReadLine()
        search.WaitForExit()
        Assert.Equal(0, search.ExitCode)
        Return program
    End Function

    <Fact>
    Public Sub The_program_opens_its_main_window_and_keeps_running()
        Using program = StartProgram()
            Dim tree = Run("xwininfo", "-root -tree").StandardOutput.ReadToEnd()
            For Each name In {"LCD 4x5 Demo", "Start", "John Doe", "123456789", "XYZ Insurance"}
                Assert.Contains("""" & name & """", tree)
            Next
            Assert.False(program.HasExited)
            program.Kill()
        End Using
    End Sub

End Class

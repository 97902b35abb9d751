Imports System.Diagnostics
Imports System.Drawing
Imports sigplus_vbnet_lcd45_demo
Imports Xunit

' The program started as its users start it, in its own process under the display, the mouse played with xdotool.
Public Class ProgramTests

    ''' <summary>
    ''' Set by StartProgram; the mousemove strings built by at read this field when they are called,
    ''' so StartProgram must run first.
    ''' </summary>
    Private window As String

    Private Shared Function Run(ByVal file As String, ByVal args As String) As Process
        ' Standard output is redirected so the program's printed LCD calls, and xdotool's window
        ' id, can be read.
        Return Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    Private Function StartProgram() As Process
        Dim program = Run("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sigplusvbnetlcd45demo.exe") & """")
        ' With --sync, xdotool waits for a window with this title; timeout ends it after 30
        ' seconds with a nonzero exit code, which fails the assert.
        Dim search = Run("timeout", "30 xdotool search --sync --name ""LCD 4x5 Demo""")
        window = search.StandardOutput.ReadLine()
        search.WaitForExit()
        Assert.Equal(0, search.ExitCode)
        Return program
    End Function

    <Fact>
    Public Sub The_program_opens_its_main_window_and_keeps_running()
        Using program = StartProgram()
            ' Each name is expected in quotes in the window tree.
            Dim tree = Run("xwininfo", "-root -tree").StandardOutput.ReadToEnd()
            For Each name In {"LCD 4x5 Demo", "Start", "John Doe", "123456789", "XYZ Insurance"}
                Assert.Contains("""" & name & """", tree)
            Next
            Assert.False(program.HasExited)
            ' The program only exits on OK, so the test kills it.
            program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub OK_with_a_signature_shows_the_summary_resets_the_pad_and_ends_the_program()
        Dim pad, start As Rectangle
        ' The other process's layout cannot be read, so bounds are taken from a Form1 laid out in
        ' this process, on the assumption that both lay out alike.
        Using form As New Form1()
            form.Show()
            pad = form.AxSigPlus1.Bounds
            start = form.cmdStart.Bounds
        End Using
        ' Maps an LCD point to window pixels; with a pad 640 wide at x 10, LCD x 275 becomes 10 +
        ' 550 = 560.
        Dim at = Function(x As Integer, y As Integer) $"mousemove --window {window} {pad.X + x * pad.Width \ 320} {pad.Y + y * pad.Height \ 240}"

        Using program = StartProgram()
            ' Clicks Start, taps the second box at y 110, drags a signature inside the window
            ' band, then taps OK.
            Run("xdotool", $"mousemove --window {window} {start.X + 10} {start.Y + 10} click 1 {at(17, 110)} click 1 " &
                $"{at(60, 205)} mousedown 1 {at(100, 215)} {at(150, 210)} mouseup 1 {at(275, 165)} click 1").WaitForExit()

            Assert.True(program.WaitForExit(30000))
            Assert.Equal(0, program.ExitCode)
            Dim shown = program.StandardOutput.ReadToEnd()
            ' The default values are expected, and with only the second box ticked, caps are
            ' requested and counseling declined; the last entry requires the file write and window
            ' reset on consecutive lines.
            For Each line In {"LCDWriteString(0, 2, 0, 0, 0, 0, 0, Prescription Number: 123456789)",
                              "LCDWriteString(0, 2, 0, 20, 0, 0, 0, Name: John Doe)",
                              "LCDWriteString(0, 2, 0, 40, 0, 0, 0, Insurance Provider: XYZ Insurance)",
                              "LCDWriteString(0, 2, 0, 60, 0, 0, 0, You have requested child-proof caps.)",
                              "LCDWriteString(0, 2, 0, 80, 0, 0, 0, You have declined counseling.)",
                              "LCDWriteBitmap(0, 2, 95, 130, 107, 32, ",
                              "LCDWriteString(0, 2, 63, 180, 0, 0, 0, Thank You For Signing!)",
                              "LCDWriteFile(1, 0, 0, 0, 320, 240, 0, )" & Environment.NewLine & "LCDSetWindow(0, 0, 320, 240)"}
                Assert.Contains(line, shown)
            Next
        End Using
    End Sub

End Class

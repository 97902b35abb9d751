Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports sigplus_vbnet_lcd45_demo
Imports Xunit

' Form1's jobs on the pad, the pen played through the stand-in's mouse input.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own form and captured
    ''' output.
    ''' </summary>
    Private ReadOnly form As New Form1()
    Private ReadOnly output As New StringWriter()
    ''' <summary>
    ''' Field initializers run before the constructor, so this holds the real console writer from
    ''' before the redirect, and Dispose can restore it.
    ''' </summary>
    Private ReadOnly consoleOut As TextWriter = Console.Out

    Public Sub New()
        ' AxSigPlus prints each LCD call as one console line, so the redirect gathers them into
        ' output for Lines to read.
        Console.SetOut(output)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(consoleOut)
        form.Dispose()
    End Sub

    ''' <summary>Presses the pen at the first LCD point, drags it through the others and lifts it.</summary>
    Private Sub Pen(ByVal ParamArray lcd() As Point)
        Dim pad = form.AxSigPlus1
        ' OnMouseDown and the others are protected, so they are reached through reflection;
        ' invoking the base virtual method still runs the control's override. The LCD point is
        ' scaled to client pixels, the inverse of the control's own scaling, but both use integer
        ' division: with a client width of 500, x 17 becomes pixel 26 and is captured as 16.
        Dim mouse = Sub(name As String, p As Point) _
            GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pad,
                {New MouseEventArgs(MouseButtons.Left, 1, p.X * pad.ClientSize.Width \ 320, p.Y * pad.ClientSize.Height \ 240, 0)})
        mouse("OnMouseDown", lcd(0))
        ' Only moves with the left button held are captured, and the lift adds no point, so a
        ' single-point call captures just the press.
        For Each p In lcd.Skip(1)
            mouse("OnMouseMove", p)
        Next
        mouse("OnMouseUp", lcd.Last())
    End Sub

    Private Function Lines() As String()
        ' RemoveEmptyEntries drops the empty piece after the final newline.
        Return output.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' In LCD coordinates. The first two points fall inside the 178 to 223 band of the LCDSetWindow
    ''' call that Start makes, and the third, at y 150, lies above it, so two points survive a lift.
    ''' </summary>
    Private ReadOnly signature As Point() = {New Point(60, 205), New Point(100, 215), New Point(150, 150)}
    ''' <summary>
    ''' Checkbox, Clear and OK taps, in LCD coordinates.
    ''' </summary>
    Private ReadOnly firstBox As New Point(17, 80)
    Private ReadOnly clearButton As New Point(50, 165)
    Private ReadOnly okButton As New Point(275, 165)

    <Fact>
    Public Sub Start_writes_the_form_and_the_chosen_or_typed_values_on_the_pad()
        form.cboName.SelectedIndex = 2
        ' Typed rather than chosen, to show that free text reaches the pad.
        form.cboPrescription.Text = "555000111"
        form.cboInsurance.SelectedIndex = 1
        form.cmdStart.PerformClick()

        Dim shown = Lines()
        Assert.Equal("LCDRefresh(0, 0, 0, 320, 240)", shown(0))
        ' Only the prefix is fixed, because the last argument is a bitmap value that can vary.
        Assert.StartsWith("LCDWriteBitmap(1, 2, 0, 0, 320, 240, ", shown(1))
        Assert.Equal({"LCDRefresh(2, 0, 0, 320, 240)",
                      "LCDSetFont(10, 8, 1, 0, 0, 0, Arial)",
                      "LCDWriteString(0, 2, 97, 0, 60, 13, 0, 555000111)",
                      "LCDWriteString(0, 2, 37, 20, 105, 13, 0, Bill Yamada)",
                      "LCDWriteString(0, 2, 92, 42, 78, 13, 0, CBA Group)",
                      "LCDSetWindow(3, 178, 309, 45)"}, shown.Skip(2))
        Assert.Equal(1, form.AxSigPlus1.TabletState)
        Assert.Equal(2, form.AxSigPlus1.LCDCaptureMode)
    End Sub

    <Theory>
    <InlineData(80, 74)>
    <InlineData(110, 103)>
    Public Sub A_tap_on_a_box_ticks_it_and_a_second_tap_unticks_it(ByVal tapY As Integer, ByVal checkY As Integer)
        form.cmdStart.PerformClick()
        ' Emptying the writer leaves only the taps' lines.
        output.GetStringBuilder().Clear()

        Pen(New Point(17, tapY))
        Pen(New Point(17, tapY))

        Dim shown = Lines()
        ' Two taps give two lines: a tick bitmap written at the box, then a refresh of that area
        ' that removes it.
        Assert.Equal(2, shown.Length)
        Assert.StartsWith("LCDWriteBitmap(0, 3, 11, " & checkY & ", 14, 13, ", shown(0))
        Assert.Equal("LCDRefresh(2, 11, " & checkY & ", 14, 13)", shown(1))
        ' The tap points do not stay behind after each lift.
        Assert.Equal(0, form.AxSigPlus1.NumberOfTabletPoints())
    End Sub

    <Fact>
    Public Sub Each_pen_lift_drops_the_points_outside_the_signature_window()
        form.cmdStart.PerformClick()

        Pen(signature)

        Assert.Equal(2, form.AxSigPlus1.NumberOfTabletPoints())
    End Sub

    <Fact>
    Public Sub Clear_drops_the_signature_and_repaints_the_band()
        form.cmdStart.PerformClick()
        Pen(signature)

        Pen(clearButton)

        Assert.Equal(0, form.AxSigPlus1.NumberOfTabletPoints())
        ' The refresh covers the band from y 150 down to the bottom of the screen.
        Assert.Equal("LCDRefresh(2, 0, 150, 320, 90)", Lines().Last())
    End Sub

    <Fact>
    Public Sub OK_with_no_signature_asks_for_one_unticks_the_boxes_and_stays_in_capture()
        form.cmdStart.PerformClick()
        Pen(firstBox)

        Pen(okButton)

        Dim shown = Lines()
        Assert.Contains("LCDWriteString(0, 2, 46, 186, 0, 0, 0, Please Sign Before Continuing...)", shown)
        Assert.Equal({"LCDRefresh(2, 11, 74, 14, 13)",
                      "LCDRefresh(2, 11, 103, 14, 13)",
                      "LCDRefresh(2, 0, 180, 320, 59)"}, shown.Skip(shown.Length - 3))
        Assert.Equal(1, form.AxSigPlus1.TabletState)
    End Sub

    <Fact>
    Public Sub Start_again_drops_the_signature_and_unticks_both_boxes()
        form.cmdStart.PerformClick()
        Pen(firstBox)
        Pen(signature)

        form.cmdStart.PerformClick()
        Assert.Equal(0, form.AxSigPlus1.NumberOfTabletPoints())
        output.GetStringBuilder().Clear()
        Pen(firstBox)

        ' After a restart the same tap ticks the box again rather than unticking it, which shows
        ' that the tick state was reset.
        Assert.StartsWith("LCDWriteBitmap(0, 3, 11, 74, 14, 13, ", Lines().Single())
    End Sub

End Class

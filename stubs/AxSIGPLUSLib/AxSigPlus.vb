' Stand-in for the signature pad's ActiveX control: there is no pad, COM or ActiveX here.
' The mouse over the control is the pen, and each LCD call prints one line to standard output.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class AxSigPlus
    Inherits Control
    Implements ISupportInitialize

    ''' <summary>Raised on a pen press when bit 1 of the event mask is set.</summary>
    Public Event PenDown As EventHandler
    ''' <summary>Raised on a pen lift when bit 2 of the event mask is set.</summary>
    Public Event PenUp As EventHandler

    Public Property OcxState As AxHost.State
    Public Property TabletXStart As Integer
    Public Property TabletXStop As Integer
    Public Property TabletYStart As Integer
    Public Property TabletYStop As Integer
    Public Property TabletLogicalXSize As Integer
    Public Property TabletLogicalYSize As Integer
    ''' <summary>Points are captured while this is 1.</summary>
    Public Property TabletState As Integer
    Public Property LCDCaptureMode As Integer
    Public Property JustifyMode As Integer

    ''' <summary>The captured points, in the LCD's 320 x 240 coordinates.</summary>
    Private ReadOnly points As New List(Of Point)
    Private ReadOnly hotSpots As New Dictionary(Of Integer, Rectangle)
    Private sigWindow As Rectangle
    Private eventMask As Integer

    Public Sub New()
        BackColor = Color.White
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Sub SetEventEnableMask(ByVal mask As Integer)
        eventMask = mask
    End Sub

    Public Sub KeyPadAddHotSpot(ByVal key As Integer, ByVal coords As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        hotSpots(key) = New Rectangle(x, y, width, height)
    End Sub

    ''' <summary>The number of captured points in the hot spot.</summary>
    Public Function KeyPadQueryHotSpot(ByVal key As Integer) As Integer
        Return points.FindAll(Function(p) hotSpots(key).Contains(p)).Count
    End Function

    Public Sub SetSigWindow(ByVal coords As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        sigWindow = New Rectangle(x, y, width, height)
    End Sub

    ''' <summary>Drops the captured points outside the signature window (area 1, the one Form1 passes).</summary>
    Public Sub ClearSigWindow(ByVal area As Integer)
        points.RemoveAll(Function(p) Not sigWindow.Contains(p))
    End Sub

    Public Sub ClearTablet()
        points.Clear()
    End Sub

    Public Function NumberOfTabletPoints() As Integer
        Return points.Count
    End Function

    ''' <summary>The captured points as "x,y" pairs, or "" when there are none.</summary>
    Public ReadOnly Property SigString As String
        Get
            Return String.Join(" ", points.ConvertAll(Function(p) p.X & "," & p.Y))
        End Get
    End Property

    Public Sub LCDRefresh(ByVal mode As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        PrintCall("LCDRefresh", mode, x, y, width, height)
    End Sub

    Public Sub LCDWriteBitmap(ByVal dest As Integer, ByVal mode As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitmap As Integer)
        PrintCall("LCDWriteBitmap", dest, mode, x, y, width, height, bitmap)
    End Sub

    Public Sub LCDSetFont(ByVal height As Integer, ByVal width As Integer, ByVal weight As Integer, ByVal italic As Integer, ByVal underline As Integer, ByVal strikeOut As Integer, ByVal face As String)
        PrintCall("LCDSetFont", height, width, weight, italic, underline, strikeOut, face)
    End Sub

    Public Sub LCDWriteString(ByVal dest As Integer, ByVal mode As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal flags As Integer, ByVal text As String)
        PrintCall("LCDWriteString", dest, mode, x, y, width, height, flags, text)
    End Sub

    Public Sub LCDSetWindow(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        PrintCall("LCDSetWindow", x, y, width, height)
    End Sub

    Public Sub LCDWriteFile(ByVal dest As Integer, ByVal mode As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal flags As Integer, ByVal file As String)
        PrintCall("LCDWriteFile", dest, mode, x, y, width, height, flags, file)
    End Sub

    Private Shared Sub PrintCall(ByVal name As String, ByVal ParamArray args() As Object)
        Console.WriteLine(name & "(" & String.Join(", ", args) & ")")
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        CapturePoint(e)
        If (eventMask And 1) <> 0 Then RaiseEvent PenDown(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button <> MouseButtons.None Then CapturePoint(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If (eventMask And 2) <> 0 Then RaiseEvent PenUp(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Maps the mouse's position over the client area to the LCD's 320 x 240 and keeps it.</summary>
    Private Sub CapturePoint(ByVal e As MouseEventArgs)
        If TabletState = 1 Then points.Add(New Point(e.X * 320 \ ClientSize.Width, e.Y * 240 \ ClientSize.Height))
    End Sub

End Class

' Drives a signature pad with an LCD. The start button sets up the tablet, loads three bitmaps
' from the startup folder as GDI handles, draws a form image with the combo-box values on it and
' defines four keypad hotspots. The pen-down handler tests each hotspot: two of them toggle
' checkmarks tracked in blnCheck1 and blnCheck2, one clears the signature area, and one submits.
' Submitting with ink captures SigString, shows a summary chosen by the toggles, resets the pad
' and exits the process. Submitting without ink shows a prompt and resets the toggles. cmdStart
' must run before any pen event, because the bitmap handles are set only there.
Imports System.Threading

Public Class Form1

    ''' <summary>
    ''' Toggle flags for hotspots 0 and 1. They are cleared in cmdStart and after a submit without
    ''' ink, and read at submit to choose the summary lines.
    ''' </summary>
    Dim blnCheck1 As Boolean
    Dim blnCheck2 As Boolean

    ''' <summary>
    ''' GDI handles from GetHbitmap, passed to the pad as Int32. They stay zero until cmdStart runs.
    ''' </summary>
    Dim img4x5 As IntPtr
    Dim check As IntPtr
    Dim topazlogo As IntPtr

    ''' <summary>
    ''' Set from SigString only when a submit finds tablet points.
    ''' </summary>
    Dim strSignature As String

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        blnCheck1 = False
        blnCheck2 = False
        ' The raw span 2600-500=2100 by 2100-500=1600 equals the logical size 2100x1600, so
        ' logical units match raw units one to one.
        Me.AxSigPlus1.TabletXStart = 500
        Me.AxSigPlus1.TabletXStop = 2600
        Me.AxSigPlus1.TabletYStart = 500
        Me.AxSigPlus1.TabletYStop = 2100
        Me.AxSigPlus1.TabletLogicalXSize = 2100
        Me.AxSigPlus1.TabletLogicalYSize = 1600
        Me.AxSigPlus1.LCDRefresh(0, 0, 0, 320, 240)
        Me.AxSigPlus1.ClearTablet()
        ' PenDown queries these by index 0–3. Hotspots 0 and 1 sit beside the checkmark rectangles
        ' at (11,74) and (11,103), and hotspots 2 and 3 share the row at y 155.
        Me.AxSigPlus1.KeyPadAddHotSpot(0, 1, 7, 70, 25, 20)
        Me.AxSigPlus1.KeyPadAddHotSpot(1, 1, 7, 100, 25, 20)
        Me.AxSigPlus1.KeyPadAddHotSpot(2, 1, 30, 155, 40, 20)
        Me.AxSigPlus1.KeyPadAddHotSpot(3, 1, 250, 155, 50, 20)
        ' The Bitmap constructor throws if a file is missing, which leaves the rest of the setup
        ' undone.
        Dim bmc As New Bitmap(IO.Path.Combine(Application.StartupPath, "check.bmp"))
        Dim bmi As Bitmap
        Dim bmt As New Bitmap(IO.Path.Combine(Application.StartupPath, "topazlogo.bmp"))
        bmi = New Bitmap(IO.Path.Combine(Application.StartupPath, "img4x5.bmp"))

        check = bmc.GetHbitmap()
        topazlogo = bmt.GetHbitmap()
        img4x5 = bmi.GetHbitmap()

        Me.AxSigPlus1.TabletState = 1
        Me.AxSigPlus1.LCDCaptureMode = 2

        ' PenDown later uses the same mode-2 refresh over small rectangles to remove checkmarks
        ' and prompts.
        Me.AxSigPlus1.LCDWriteBitmap(1, 2, 0, 0, 320, 240, img4x5.ToInt32())
        Me.AxSigPlus1.LCDRefresh(2, 0, 0, 320, 240)

        Me.AxSigPlus1.LCDSetFont(10, 8, 1, 0, 0, 0, "Arial")
        Me.AxSigPlus1.LCDWriteString(0, 2, 97, 0, 60, 13, 0, Me.cboPrescription.Text)
        Me.AxSigPlus1.LCDWriteString(0, 2, 37, 20, 105, 13, 0, Me.cboName.Text)
        Me.AxSigPlus1.LCDWriteString(0, 2, 92, 42, 78, 13, 0, Me.cboInsurance.Text)

        Me.AxSigPlus1.LCDSetWindow(3, 178, 309, 45)
        Me.AxSigPlus1.SetSigWindow(1, 12, 190, 318, 55)
        Me.AxSigPlus1.SetEventEnableMask(3)


    End Sub

    Private Sub AxSigPlus1_PenDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSigPlus1.PenDown


        If Me.AxSigPlus1.KeyPadQueryHotSpot(0) > 0 Then
            Me.AxSigPlus1.ClearSigWindow(1)
            ' The first press draws check.bmp as a 14x13 block at (11,74) and sets the flag. The
            ' next press refreshes that rectangle and clears the flag.
            If blnCheck1 = False Then
                Me.AxSigPlus1.LCDWriteBitmap(0, 3, 11, 74, 14, 13, check.ToInt32())
                blnCheck1 = True
            Else
                Me.AxSigPlus1.LCDRefresh(2, 11, 74, 14, 13)
                blnCheck1 = False
            End If
        End If
        If Me.AxSigPlus1.KeyPadQueryHotSpot(1) > 0 Then
            Me.AxSigPlus1.ClearSigWindow(1)
            If blnCheck2 = False Then
                Me.AxSigPlus1.LCDWriteBitmap(0, 3, 11, 103, 14, 13, check.ToInt32())
                blnCheck2 = True
            Else
                Me.AxSigPlus1.LCDRefresh(2, 11, 103, 14, 13)
                blnCheck2 = False
            End If
        End If
        If Me.AxSigPlus1.KeyPadQueryHotSpot(2) > 0 Then
            Me.AxSigPlus1.ClearSigWindow(1)
            Me.AxSigPlus1.ClearTablet()
            ' The button area flashes for 600 ms, then rows 150–239 are refreshed, which removes
            ' ink and any prompt.
            Me.AxSigPlus1.LCDRefresh(1, 32, 153, 37, 15)
            Thread.Sleep(600)
            Me.AxSigPlus1.LCDRefresh(2, 0, 150, 320, 90)
            Me.AxSigPlus1.ClearSigWindow(1)

        End If
        If Me.AxSigPlus1.KeyPadQueryHotSpot(3) > 0 Then
            Me.AxSigPlus1.ClearSigWindow(1)
            Me.AxSigPlus1.LCDRefresh(1, 250, 153, 34, 15)
            Thread.Sleep(500)
            Me.AxSigPlus1.LCDRefresh(1, 250, 153, 34, 15)

            ' A submit goes ahead only if the tablet holds points. Otherwise the prompt branch
            ' runs.
            If Me.AxSigPlus1.NumberOfTabletPoints() > 0 Then
                Me.AxSigPlus1.LCDRefresh(0, 0, 0, 320, 240)
                Me.AxSigPlus1.TabletState = 0

                Me.AxSigPlus1.JustifyMode = 5
                ' The signature is read before the LCD is overwritten with the summary.
                strSignature = Me.AxSigPlus1.SigString
                Me.AxSigPlus1.LCDSetFont(10, 7, 1, 0, 0, 0, "Arial")
                Me.AxSigPlus1.TabletState = 1
                Me.AxSigPlus1.LCDWriteString(0, 2, 0, 0, 0, 0, 0, "Prescription Number: " & Me.cboPrescription.Text)
                Me.AxSigPlus1.LCDWriteString(0, 2, 0, 20, 0, 0, 0, "Name: " & Me.cboName.Text)
                Me.AxSigPlus1.LCDWriteString(0, 2, 0, 40, 0, 0, 0, "Insurance Provider: " & Me.cboInsurance.Text)
                If blnCheck1 = True Then
                    Me.AxSigPlus1.LCDWriteString(0, 2, 0, 60, 0, 0, 0, "You have requested easy-off caps.")
                Else
                    Me.AxSigPlus1.LCDWriteString(0, 2, 0, 60, 0, 0, 0, "You have requested child-proof caps.")

                End If

                If blnCheck2 = True Then
                    Me.AxSigPlus1.LCDWriteString(0, 2, 0, 80, 0, 0, 0, "You have declined counseling.")
                Else
                    Me.AxSigPlus1.LCDWriteString(0, 2, 0, 80, 0, 0, 0, "Please see pharmacist for dosage instructions.")

                End If

                Me.AxSigPlus1.LCDWriteBitmap(0, 2, 95, 130, 107, 32, topazlogo.ToInt32())
                Me.AxSigPlus1.LCDSetFont(13, 9, 1, 0, 0, 0, "Arial")
                Me.AxSigPlus1.LCDWriteString(0, 2, 63, 180, 0, 0, 0, "Thank You For Signing!")
                ' This sleeps on the UI thread, so the form handles no events for 6.5 seconds.
                Thread.Sleep(6500)
                Me.AxSigPlus1.LCDRefresh(0, 0, 0, 320, 240)
                ' The pad is returned to full-screen windows and capture mode 1 before
                ' Environment.Exit ends the process.
                Me.AxSigPlus1.LCDWriteFile(1, 0, 0, 0, 320, 240, 0, "")
                Me.AxSigPlus1.LCDSetWindow(0, 0, 320, 240)
                Me.AxSigPlus1.SetSigWindow(1, 0, 0, 320, 240)

                Me.AxSigPlus1.LCDCaptureMode = 1
                Me.AxSigPlus1.TabletState = 0
                Environment.Exit(0)

            Else

                Me.AxSigPlus1.LCDSetFont(12, 9, 1, 0, 0, 0, "Arial")
                Me.AxSigPlus1.LCDWriteString(0, 2, 46, 186, 0, 0, 0, "Please Sign Before Continuing...")
                Thread.Sleep(2000)
                ' Without ink, both choices are reset and their checkmark rectangles, along with
                ' the prompt rows 180–238, are redrawn. The user then starts the choices again.
                Me.blnCheck1 = False
                Me.blnCheck2 = False
                Me.AxSigPlus1.LCDRefresh(2, 11, 74, 14, 13)
                Me.AxSigPlus1.LCDRefresh(2, 11, 103, 14, 13)
                Me.AxSigPlus1.LCDRefresh(2, 0, 180, 320, 59)
            End If
            Me.AxSigPlus1.ClearSigWindow(1)
        End If

    End Sub

    Private Sub AxSigPlus1_PenUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSigPlus1.PenUp
        ' After each stroke, the signature window is cleared and the event mask is set again.
        Thread.Sleep(5)
        Me.AxSigPlus1.ClearSigWindow(1)
        Me.AxSigPlus1.SetEventEnableMask(3)
        Me.AxSigPlus1.ClearSigWindow(1)
    End Sub


End Class

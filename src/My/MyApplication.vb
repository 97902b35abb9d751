Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Called at startup by the application framework to choose the first form shown.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.sigplus_vbnet_lcd45_demo.Form1
        End Sub

    End Class

End Namespace

Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SkyrimAudioConverter.frmMain
        End Sub
    End Class
End Namespace

Namespace My
    ' Opens the Correction window at start; settings are saved on exit and the program ends
    ' when the window closes.
    Partial Friend Class MyApplication
        Public Sub New()
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CorrectionProg.Correction
        End Sub
    End Class
End Namespace

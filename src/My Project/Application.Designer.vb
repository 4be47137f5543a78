Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
            GeneralProc.bDemoVersion = Not Serial.authKey(oSettings.GetSetting("Serial"), oSettings.GetSetting("Denumire"))
            If Not GeneralProc.bDemoVersion Then GeneralProc.sDenumireFirma = oSettings.GetSetting("Denumire")
            GeneralProc.bPlatitorTVA = (oSettings.GetSetting("bPlatitorTVA") = "True")
            Me.MainForm = Global.invoiceXP.frmMain
        End Sub
    End Class

End Namespace

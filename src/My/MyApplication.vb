Namespace My

    ' The compiler's My template supplies Sub Main for this class (MyType WindowsForms).
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.EnableVisualStyles = True
            ' AutoSaveSettings in MySettings.Designer.vb saves My.Settings at Shutdown when this is on.
            Me.SaveMySettingsOnExit = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ForcingAA.Form1
        End Sub
    End Class
End Namespace

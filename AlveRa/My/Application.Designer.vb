' The Visual Basic application framework's start-up part: Form1 (its default instance) is the main form,
' and the Delete key in grids goes through GridDeleteKey.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Global.System.Windows.Forms.Application.AddMessageFilter(New Global.AlveRa.GridDeleteKey)
            Me.MainForm = Global.AlveRa.Form1
        End Sub
    End Class
End Namespace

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
            Me.MainForm = Global.TicketManager.My.Forms.Main
            AddHandler Global.TicketManager.My.Forms.Main.Shown, AddressOf ShowLogin
        End Sub

        ' After Main has loaded, Login runs in start mode (CloseButton hidden): a good login calls
        ' Main.LoadFirstPage itself; anything else closes Main and so the program.
        Private Sub ShowLogin(ByVal sender As Object, ByVal e As Global.System.EventArgs)
            Forms.Login.CloseButton.Visible = False
            If Forms.Login.ShowDialog(Forms.Main) <> Global.System.Windows.Forms.DialogResult.OK Then Forms.Main.Close()
        End Sub
    End Class
End Namespace

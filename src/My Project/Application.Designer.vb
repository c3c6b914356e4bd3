Option Strict Off
Option Explicit On

Namespace My
    ''' <summary>
    ''' The start: the settings and the store database are set up first (bmStart.InitApp), then fmAP601's
    ''' default instance is the main form, since fmMDOrder reaches fmAP601 through it.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            If Not Global.AP601.bmStart.InitApp() Then End
            Me.MainForm = Global.AP601.My.Forms.fmAP601
        End Sub
    End Class
End Namespace

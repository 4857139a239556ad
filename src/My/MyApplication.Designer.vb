Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = true
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Encode_It.MainFrm
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Dim openFrm As Global.Encode_It.MainFrm = CType(OpenForms(My.Forms.MainFrm.Name), Global.Encode_It.MainFrm)
            Dim project As Global.Encode_It.KissProject
            For Each arg As String In e.CommandLine
                If Global.System.IO.File.Exists(arg) And arg.EndsWith(".kdp") Then project = New Global.Encode_It.KissProject(arg)
            Next
        End Sub
    End Class
End Namespace

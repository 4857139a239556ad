' Setup dialog that rebuilds the shared feature list when created and closes on OK.
Namespace Encode_It
Public NotInheritable Class frmSetup
    Public Sub New()
        InitializeComponent()
        BuildFeatures.Build()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
End Class
End Namespace

' Closes every open form except MainFrm.
Namespace Encode_It
Partial Public Class frmProcessViewer


    Private Sub CloseAllWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllWindows.Click

        ' Counting down keeps indexes valid as closed forms leave OpenForms.
        For X = My.Application.OpenForms.Count - 1 To 0 Step -1
            If My.Application.OpenForms.Item(X) IsNot MainFrm Then
                My.Application.OpenForms.Item(X).Close()
            End If
        Next

    End Sub
End Class
End Namespace

Namespace Encode_It
''' <summary>
''' Help > About: the program's name, version, copyright and description, all read from the
''' assembly through My.Application.Info. OK (or Enter/Esc) closes it.
''' </summary>
Friend Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            ' Title falls back to the file name when the assembly has none.
            Dim title As String = .Title
            If title = "" Then title = IO.Path.GetFileNameWithoutExtension(.AssemblyName)
            Me.Text = "About " & title
            lblProductName.Text = .ProductName
            lblVersion.Text = "Version " & .Version.ToString
            lblCopyright.Text = .Copyright
            txtDescription.Text = .Description
        End With
    End Sub
End Class
End Namespace

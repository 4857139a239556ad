Imports Encode_It.Data

Namespace Encode_It
''' <summary>
''' Adds a user name and password to the encrypted data store (KissData), where the YouTube
''' uploader looks up its accounts.
''' </summary>
Public Class UserManager

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim name As String = txtUsername.Text.Trim

        If name = "" OrElse txtPassword.Text = "" Then
            MessageBox.Show("Enter a user name and a password.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The store looks users up by name inside single quotes.
        If name.Contains("'") Then
            MessageBox.Show("A user name cannot contain an apostrophe (').", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' The store does not check for duplicates, and lookups find only the first match.
            For Each u As KissData.AppUsers.User In KissData.GetAllUsers
                If u.Username = name Then
                    MessageBox.Show(String.Format("User '{0}' already exists.", name), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next

            ' AddUser saves the store; setting Password encrypts it and saves again.
            Dim user As KissData.AppUsers.User = KissData.AddUser(name)
            user.Password = txtPassword.Text
        Catch ex As Exception
            ErrorLogger(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        MessageBox.Show(String.Format("User '{0}' was added.", name), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtUsername.Clear()
        txtPassword.Clear()
        txtUsername.Focus()
    End Sub

End Class
End Namespace

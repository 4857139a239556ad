Namespace Encode_It
''' <summary>
''' Asks for the name of a new device folder. The caller hooks txtNewWpdFolder.Validating (which
''' checks the name and makes the folder) and cmdOk.Click (which closes the box), then shows it
''' with ShowDialog. The text box comes first in the tab order, so clicking OK or pressing Enter
''' validates it before OK's Click runs. cmdOk has no DialogResult: only the caller closes the box.
''' </summary>
Friend Class MyInputBox

    ' Mono validates every child again while the box closes. The name was already validated
    ' (and the folder made) when focus left the box, so a second pass would find the name in
    ' the list and keep the box open. Closing with the title-bar X validates nothing either.
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function
End Class
End Namespace
